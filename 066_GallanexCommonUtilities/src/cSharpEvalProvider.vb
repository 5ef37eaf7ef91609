' Compiles caller-supplied C# text at run time and runs it against host objects that arrive typed
' as Object. Eval and EvalActivity each build a class dValuate.EvalRunTime whose public EvaluateIt
' stores the host objects in fields and runs the caller's code inside try/finally. Private
' GetValue and SetValue helpers follow it, and the script can call them. GallanexParameters
' supplies the compiler settings, with a reference list built by AssembliesToReference. Assemblies
' are cached in a shared dictionary keyed by the full source, and EvaluateIt is found and invoked
' by reflection with its arguments in a fixed order.
Imports System.CodeDom
Imports System.CodeDom.Compiler
Imports System.CodeDom.Compiler.CodeDomProvider
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' A helper class that uses the C# CodeDom compiler and runtime invocation
''' to compile and execute C# code on the fly.
''' </summary>
Public Class cSharpEvalProvider
    ''' <summary>
    ''' Shared by every Eval and EvalActivity call on this instance. It selects compile references
    ''' through GallanexParameters and becomes the first EvaluateIt argument. When it is Nothing,
    ''' the two-argument reference list adds no Act.UI, Act.UI.Core or Act.Shared.Collections entry,
    ''' so the generated Act.UI.ActApplication fields cannot resolve and every script fails to
    ''' compile.
    ''' </summary>
    Private HostApplication As Object
    ''' <summary>
    ''' Checked for Nothing only in GallanexParameters, where Nothing means no references are added
    ''' at all. Otherwise it passes straight through as the second EvaluateIt argument. Every
    ''' table-name helper in the generated code reads its field descriptors from it.
    ''' </summary>
    Private HostFramework As Object
    ''' <summary>
    ''' Inside Eval and EvalActivity, a parameter with the same name hides this field, so the
    ''' manager handed to EvaluateIt is always the caller's argument.
    ''' </summary>
    Private EntityManager As Object

    ''' <summary>
    ''' This property is set only in test mode or when compilation reports errors. A successful run
    ''' leaves the previous collection in place, so read it right after the call it belongs to.
    ''' </summary>
    Public Property CompilerErrors As New System.CodeDom.Compiler.CompilerErrorCollection
    ' Compiled formula assemblies, keyed by their generated source, so each source compiles once.
    Private Shared m_oAssemblyCache As New Dictionary(Of String, Reflection.Assembly)

    ''' <summary>
    ''' Constructor to pass in the parent object.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object)
        ' Both objects are kept as Object and passed to EvaluateIt unchanged. At run time they
        ' must be Act.UI.ActApplication and Act.Framework.ActFramework instances, or Nothing.
        ' HostFramework must be set, because references to the Act and add-on assemblies are added
        ' only when it is.
        Me.HostApplication = HostApplication
        ' These are plain reference assignments, so each later call sees whatever state these host
        ' objects have at that moment. The compiled-assembly cache is Shared, so every instance of
        ' this class reuses it.
        Me.HostFramework = HostFramework
    End Sub

    ''' <summary>
    ''' Evaluates a string of C# code. The code can access all classes that are
    ''' loaded in the same assembly as the host as well as the framework.
    ''' </summary>
    ''' <param name="cSharpCode">C# code. Code must be usable as a method body.</param>
    ''' <param name="cSharpFunctions">usable method functions</param>
    Public Function Eval(ByVal cSharpCode As String, ByVal cSharpFunctions As String,
                         ByVal cForm As Form, ByVal CustomSubEntity As Object, ByVal EntityManager As Object,
                         ByVal TestMode As Boolean) As Object
        ' *** Create a code provider
        Dim provider As CodeDomProvider = New RoslynCSharpCodeProvider

        ' *** Setup our compiler parameters - we're not outputing an exe or debug info
        Dim oParameters As New CompilerParameters()
        oParameters.CompilerOptions = "/t:library /optimize+"                  ' Library not EXE
        oParameters.GenerateInMemory = True                       ' in memory assembly
        oParameters.IncludeDebugInformation = False            ' and no debug info

        ' Assigned only on the compile path. CompiledAssembly is read later only when asm is still
        ' Nothing, which is exactly the case in which this was set.
        Dim results As CompilerResults

        ' Holds either the cached assembly for this exact source text or, after a successful
        ' compile, the newly compiled one.
        Dim asm As Reflection.Assembly
        ' A new instance is created on every call, even when the assembly comes from the cache.
        ' Field values that one EvaluateIt run sets therefore never carry over into the next run.
        Dim evalInstance As Object = Nothing
        Dim instance As Object = Nothing

        ' This Try covers building the source as well as compiling and running it. A Nothing
        ' cSharpCode, a compile failure and a script exception all leave through the catch at the
        ' end of the method.
        Try
            ' GetMethod with only a name searches public members, which is why EvaluateIt is
            ' generated public while the helpers are private. If cSharpFunctions adds another
            ' public overload named EvaluateIt, the lookup finds two, throws
            ' AmbiguousMatchException, and that is reported as "Errors On Compile.".
            Dim oMethod As System.Reflection.MethodInfo
            ' The brackets are needed because CType is a Visual Basic keyword. Brackets let the
            ' keyword serve as a variable name.
            Dim [cType] As Type

            ' *** Build up a compilation unit to take care of namespaces, class etc.
            Dim sb As New StringBuilder("")
            ' Every appended piece ends in CRLF except the fragments of the EvaluateIt signature,
            ' and the compiler numbers lines by these breaks. The 17 using lines, the namespace
            ' and class lines, seven fields, the one-line signature, "try{" and seven assignments
            ' make 35 lines. The script therefore begins on the 36th line, and that count is what
            ' the error report subtracts. Adding or removing any line ahead of the script changes
            ' every reported number.
            sb.Append("using System;" & vbCrLf)
            sb.Append("using System.Collections;" & vbCrLf)
            sb.Append("using System.Collections.Generic;" & vbCrLf)
            sb.Append("using System.Runtime.InteropServices;" & vbCrLf)
            sb.Append("using System.Xml;" & vbCrLf)
            sb.Append("using System.Data;" & vbCrLf)
            sb.Append("using System.Drawing;" & vbCrLf)
            sb.Append("using System.Windows.Forms;" & vbCrLf)
            sb.Append("using Microsoft.CSharp;" & vbCrLf)
            sb.Append("using Microsoft.VisualBasic;" & vbCrLf)
            ' Each of these using lines has to resolve against a referenced assembly.
            ' AssembliesToReference adds most add-on DLLs only when the file exists. A missing DLL
            ' makes every script fail to compile, even one that uses nothing from it.
            sb.Append("using Gallanex.Common.Classes;" & vbCrLf)
            sb.Append("using Gallanex.Common.Views;" & vbCrLf)
            sb.Append("using Gallanex.Common.Data;" & vbCrLf)
            sb.Append("using Gallanex.Common.Utilities;" & vbCrLf)
            sb.Append("using Gallanex.Common.DocEngine;" & vbCrLf)
            sb.Append("using Gallanex.Common.Toolkit;" & vbCrLf)

            Dim flagUsing As Boolean = False
            ' This resolves only when AssembliesToReference finds the Act.Shared.Collections DLL.
            ' The two-argument overload looks for it only when HostApplication is not Nothing.
            sb.Append("using Act.Shared.Collections;" & vbCrLf)
            ' CreateInstance later asks for this namespace and class by string. Their closing
            ' braces are appended only after the last helper, so everything appended in between
            ' lands inside the class, cSharpFunctions included.
            sb.Append("namespace dValuate {" & vbCrLf)

            ' *** Define a class that can be the Evaluation interface
            sb.Append("class EvalRunTime {" & vbCrLf)

            ' *** A host level variable - this is option, but good practice 
            ' *** if you need to expose internal components to you scripts
            sb.Append("private Act.UI.ActApplication HostApplication;" & vbCrLf)
            ' App is a second name for HostApplication, and SubEntityItem a second name for
            ' Record. EvaluateIt assigns both pairs the same values, so a script may use either
            ' name.
            sb.Append("private Act.UI.ActApplication App;" & vbCrLf)
            sb.Append("private Act.Framework.ActFramework HostFramework;" & vbCrLf)
            ' Holds the caller's cForm, and it may be Nothing. None of the generated helpers reads
            ' it, so only scripts make use of it.
            sb.Append("private System.Windows.Forms.Form Form;" & vbCrLf)
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntity Record;" & vbCrLf)
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntity SubEntityItem;" & vbCrLf)
            ' The one-argument GetValue, the two-argument SetValue,
            ' GetFieldDescriptorByDisplayName, both parent helpers and the default SetValue branch
            ' all read this field. The Contact, Company, Group and Opportunity table-name helpers
            ' do not, so those still work when the caller passes Nothing as EntityManager.
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager;" & vbCrLf)
            ' *** Provide a single interface method that we'll expose - this is 
            ' *** what we'll make calls against
            sb.Append("public object EvaluateIt( ")
            ' The order and types here fix the object array passed to Invoke after compiling.
            sb.Append("       Act.UI.ActApplication HostApplication, ")
            sb.Append("       Act.Framework.ActFramework HostFramework,  ")
            sb.Append("       System.Windows.Forms.Form Form,  ")
            sb.Append("       Act.Framework.CustomEntities.CustomSubEntity Record, ")
            sb.Append("       Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager ")
            sb.Append("       ) {" & vbCrLf)
            ' The script is pasted inside this try block, so its locals are scoped to EvaluateIt
            ' and the methods appended after it cannot see them. Anything shared with
            ' cSharpFunctions has to travel through a field or an argument.
            sb.Append("try{" & vbCrLf)
            sb.Append("this.HostApplication = HostApplication;" & vbCrLf)
            sb.Append("this.App = HostApplication;" & vbCrLf)
            sb.Append("this.HostFramework = HostFramework;" & vbCrLf)
            sb.Append("this.Form = Form;" & vbCrLf)
            sb.Append("this.Record = Record;" & vbCrLf)
            sb.Append("this.SubEntityItem = Record;" & vbCrLf)
            ' Everything appended from here up to the catch wraps cSharpCode. cSharpCode must not
            ' be Nothing, because the checks that follow call its methods.
            sb.Append("this.EntityManager = EntityManager;" & vbCrLf)

            ' *** Make sure a return value is set - the code should have it
            If Not cSharpCode.Contains("ExecuteCommand") Then
                ' Code that starts with a declaration keyword or a SetValue call is a statement
                ' and cannot follow "return", so it is left alone. This test is plain,
                ' case-sensitive text matching. Any leading identifier such as "boolFlag" or
                ' "stringLength + 1" also counts and is not wrapped. "String s = ..." with a
                ' capital S is not matched. Code containing "ExecuteCommand" anywhere never gets
                ' here.
                If Not cSharpCode.StartsWith("string") And Not cSharpCode.StartsWith("decimal") And
                    Not cSharpCode.StartsWith("DateTime") And Not cSharpCode.StartsWith("Boolean") And
                    Not cSharpCode.StartsWith("bool") And Not cSharpCode.StartsWith("SetValue") Then
                    ' Only code with no "return " and no CR is wrapped. The upper-cased search
                    ' finds "RETURN " anywhere, including inside string literals, so "\"Return
                    ' value\"" is left unwrapped. Code broken only with LF counts as a single
                    ' line.
                    If Not cSharpCode.ToUpper().Contains("RETURN ") And Not cSharpCode.Contains(vbCr) Then
                        ' Example: GetValue("Contact", "City") becomes return GetValue("Contact",
                        ' "City");. Code already ending in ";" gets a second one, as in return
                        ' x;;, which compiles as an empty statement. Empty code becomes "return
                        ' ;", which does not compile.
                        cSharpCode = "return " & cSharpCode & ";"
                    End If
                End If
            End If
            ' This runs after the wrap step, and that step never wraps code containing "RETURN ".
            ' So a VB-style line is only lower-cased here: "Return x" becomes "return x", and the
            ' next step adds "; ". The 7 is the length of "Return ". Only a leading "Return " with
            ' exactly this capitalisation is changed.
            If cSharpCode.StartsWith("Return ") Then
                cSharpCode = "return " & cSharpCode.Substring(7)
            End If

            ' A terminator is added only when no ";" appears anywhere. A semicolon inside a string
            ' literal also counts.
            If Not cSharpCode.Contains(";") Then
                cSharpCode = cSharpCode & "; "
            End If

            ' *** Now, add the actual user provided code
            sb.Append(cSharpCode & vbCrLf)
            ' The catch only rethrows. The finally below runs whether the script returns or
            ' throws.
            sb.Append("}catch (Exception ex){" & vbCrLf)
            ' A bare throw keeps the script's exception object and stack trace. Invoke then wraps
            ' that exception in TargetInvocationException, and the calling side unwraps it again.
            sb.Append("throw;" & vbCrLf)
            sb.Append("}" & vbCrLf)
            ' The finally runs after a normal return or a script exception, before control leaves
            ' EvaluateIt. By C# rules, if Record.Update throws here, that exception replaces
            ' whatever the script was returning or throwing.
            sb.Append("finally {" & vbCrLf)
            ' Record.Update is called after every script run, including failed ones. So fields
            ' written to Record through SetValue(displayName, value) need no Update call in the
            ' script. With no Record, this step is skipped.
            sb.Append("if (this.Record != null)" & vbCrLf)
            sb.Append("this.Record.Update();" & vbCrLf)
            sb.Append("}" & vbCrLf)
            ' *** Make sure to return a value - even if not related
            sb.Append("return null;" & vbCrLf)
            sb.Append("}" & vbCrLf)

            ' *** Check for Functions
            sb.Append(cSharpFunctions & vbCrLf)
            ' Reads a field of the record currently selected in the application, for "Contact",
            ' "Company", "Group" or "Opportunity". The table name is compared case-sensitively.
            ' Fields are matched by display name ignoring case, and the first match wins. An
            ' unknown table or field gives "". For Contact and Company, an empty field gives a
            ' typed value: 0m for Currency and Decimal, 0 for Number, false for YesNo,
            ' DateTime.MinValue for Date, Time and DateTime, and "" otherwise.
            sb.Append("        private object GetValue(string tableName, string displayName) " & vbCrLf)
            sb.Append("        { " & vbCrLf)
            sb.Append("            try " & vbCrLf)
            sb.Append("            { " & vbCrLf)
            ' A C# switch on a string compares ordinally, so only the four exact spellings below
            ' match. A null tableName matches no case, falls through without an exception, and
            ' ends at the final return of "".
            sb.Append("                switch (tableName) " & vbCrLf)
            sb.Append("                { " & vbCrLf)
            sb.Append("                    case ""Contact"": " & vbCrLf)
            ' Descriptors are fetched anew on every call and walked until the first display-name
            ' match. A script that reads five fields walks the list five times.
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            ' ToUpper uses the current culture on both sides. Under a Turkish culture, for
            ' example, "city" and "CITY" upper-case to different strings and do not match. A null
            ' displayName throws NullReferenceException at the first comparison, and the catch
            ' below passes it to the script.
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            ' The current contact is read each time this line runs, so two GetValue calls in one
            ' script see different records if the application's selection changes in between. A
            ' Nothing HostApplication makes this line throw NullReferenceException.
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentContact);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            ' Currency and Decimal both come back as a boxed decimal 0m when empty.
            ' Convert.ToDecimal(GetValue("Contact", "Balance")) therefore gives 0 on an empty
            ' field and the stored amount on a filled one.
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            ' Empty-field defaults are boxed as different types: 0m is a decimal and 0 is an
            ' Int32. A script has to unbox with the matching type. For example,
            ' (decimal)GetValue("Contact", "Age") on an empty Number field throws
            ' InvalidCastException.
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            ' An empty YesNo field reads as boxed false, so (bool)GetValue("Contact", "Active")
            ' gives false instead of throwing. The same cast in a script run through EvalActivity
            ' receives "" and throws InvalidCastException.
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            ' Because empty dates come back as DateTime.MinValue, a script can test for an empty
            ' date with (DateTime)GetValue("Contact", "Birth Date") == DateTime.MinValue. Through
            ' EvalActivity the same field reads as "", and that cast throws InvalidCastException.
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            ' Any type not listed, text included, reads as "" when empty. That is the same result
            ' a misspelled display name gives, so the return value cannot tell the two cases
            ' apart.
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            ' A non-null value is returned exactly as the descriptor produced it, with no
            ' conversion. The boxed type of a filled field is therefore the descriptor's own, and
            ' nothing here aligns it with the defaults used for empty fields.
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            } " & vbCrLf)
            sb.Append("                        } " & vbCrLf)
            ' Reached when no descriptor matched. The break leaves the switch and the method
            ' returns "", so GetValue("Contact", "Nope") gives "".
            sb.Append("                        break; " & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                    case ""Company"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentCompany);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            } " & vbCrLf)
            sb.Append("                        } " & vbCrLf)
            sb.Append("                        break; " & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                    case ""Group"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            ' Group values go straight from the descriptor to the caller with no type switch. An
            ' empty Number field on a group therefore reads as "", where the same field type on a
            ' contact would read as 0.
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentGroup);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            ' Unlike Contact and Company, an empty Group or Opportunity field gives "" for every
            ' field type.
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            } " & vbCrLf)
            sb.Append("                        } " & vbCrLf)
            sb.Append("                        break; " & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                    case ""Opportunity"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            ' Same shape as the Group case, reading CurrentOpportunity. This overload has no
            ' "Product" case, so GetValue("Product", name) returns "" even though
            ' SetValue("Product", ...) writes.
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentOpportunity);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                        " & vbCrLf)
            ' Reached for any tableName outside the four cases, such as "contact" or null, and
            ' after any case whose loop found no matching field.
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            ' Exceptions raised in this helper reach the script unchanged. If the script does not
            ' catch them, the catch in EvaluateIt rethrows them to Invoke.
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("                        " & vbCrLf)
            ' tableName is not used. Field names always come from the company descriptors, and the
            ' value is read from the company passed in, not from the current one. Empty fields get
            ' the same typed defaults as above.
            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Companies.Company company)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' Because this always walks the Companies descriptors, GetValue("Contact", "City",
            ' someCompany) reads the company's City. Only the type of the third argument decides
            ' which overload runs.
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(company);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' As the company overload, for the contact passed in; tableName is not used.
            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Contacts.Contact contact)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' Reads from the contact argument, so a script can read a contact other than the
            ' current one. A literal null third argument matches the company, contact, group and
            ' opportunity overloads alike and does not compile. A null held in a typed variable
            ' picks the overload of its type.
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(contact);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' As the company overload, for the group passed in. An empty field gets a typed
            ' default here, unlike the current-group case above.
            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Groups.Group group)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(group);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' Reads from Record using the field list of EntityManager. A null EntityManager throws
            ' here, and the exception is rethrown to the script.
            sb.Append("        private object GetValue(string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' A call with one string argument binds here. A call with two strings binds to the
            ' table-name overload instead, so GetValue("Amount", "x") means table "Amount", field
            ' "x", and returns "".
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' The descriptors come from EntityManager and the value from Record. Nothing checks
            ' that the two belong to the same entity, so a mismatched pair matches display names
            ' against the wrong field list.
            sb.Append("                        object val = cField1.GetValue(this.Record);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' New to get value of a sub entity
            sb.Append("" & vbCrLf)
            ' Reads from any sub entity, using the field list of the manager passed in. The
            ' manager has to describe that entity's fields, or display names will not match.
            sb.Append("                private object GetValue(string displayName, Act.Framework.CustomEntities.CustomSubEntity subEntity, Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> entityManager)" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    try" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' Unlike the one-argument overload, this one never touches the EntityManager field, so
            ' it works in scripts run with a Nothing manager. A null entityManager argument throws
            ' at this call, and the exception reaches the script.
            sb.Append("                        foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in entityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                object val = cField1.GetValue(subEntity);" & vbCrLf)
            sb.Append("                                if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                                else" & vbCrLf)
            sb.Append("                                { return val; }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        return String.Empty;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                    catch (Exception ex)" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        throw;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)

            ' As the company overload, for the opportunity passed in; tableName is not used.
            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Opportunities.Opportunity opportunity)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' Reads through the Opportunities field list and the opportunity argument.
            ' GetValue("Product", name, someOpportunity) still reads an opportunity field, because
            ' the table name is ignored.
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(opportunity);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { " & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                       val = 0m;" & vbCrLf)
            sb.Append("                                       break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        val = 0m;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                       val = 0;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        val = false;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                         val = DateTime.MinValue;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        val = String.Empty;" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                             return val;  " & vbCrLf)
            sb.Append("                         } " & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' Writes to the record currently selected in the application and saves it at once.
            ' Table names and display names follow the same matching rules as GetValue.
            sb.Append("        private object SetValue(string tableName , string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' The raw tableName is tested against the five literal cases first. Only when none of
            ' them matches does the default branch compare it, ignoring case, with the managed
            ' entity's names.
            sb.Append("                switch (tableName)" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    case ""Contact"":" & vbCrLf)
            ' The descriptor list is walked once per call. The matching field is converted,
            ' written and saved before the loop is left.
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            ' As in GetValue, a null displayName throws here, and the exception reaches the script
            ' through the rethrowing catch.
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            ' Values are converted to the field type before writing. Currency and Decimal use the
            ' current culture: "1,5" is 15 where "," groups thousands and 1.5 where it is the
            ' decimal mark. Number rounds half to even, so 12.5 gives 12 and 13.5 gives 14. The
            ' text "12.5" throws FormatException, and 3000000000 throws OverflowException. YesNo
            ' accepts "true" or "False" in any case, plus numbers (0 is false); "Yes" throws
            ' FormatException. A null value becomes 0, 0m or false for those types. Date, Time and
            ' DateTime values are passed on unchanged. For every other type, a null value throws
            ' NullReferenceException at ToString.
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            ' Date, Time and DateTime values go to the descriptor without conversion. A string
            ' value is handed over as a string, and whether it is accepted is decided by the
            ' descriptor's SetValue.
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' The current contact is saved on every call, so three SetValue calls mean three
            ' Updates. The finally in EvaluateIt covers only Record, not this contact.
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentContact, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentContact.Update();" & vbCrLf)
            ' This break leaves the foreach after the first match, so later descriptors whose
            ' display names are equal ignoring case are not written. The break after the loop then
            ' leaves the switch.
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("                    case ""Company"":" & vbCrLf)
            ' The space before the dot in "Companies .GetFieldDescriptors" is legal C#, because
            ' member access allows whitespace around the dot.
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies .GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' CurrentCompany is written here and saved on the next line. If no company is current,
            ' Update throws at the latest, and the exception reaches the script.
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentCompany, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentCompany.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("                    case ""Group"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' Each group write is saved at once. A script that changes two group fields therefore
            ' performs two saves, and a failure on the second leaves the first already saved.
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentGroup, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentGroup.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("                    case ""Opportunity"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' Same write-then-save order for the current opportunity. If the conversion above
            ' throws, nothing is written or saved for this call.
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentOpportunity, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentOpportunity.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' Field names come from the opportunity product descriptors. The value is written to
            ' SubEntityItem, which EvaluateIt sets to the same object as Record, and Update is
            ' called at once. The finally in EvaluateIt then calls Update on Record again.
            sb.Append("                    case ""Product"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Products.OpportunityProductManager.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' With no Record passed, SubEntityItem is null, and the Update on the next line throws
            ' at the latest.
            sb.Append("                                cField1.SetValue(SubEntityItem, value);" & vbCrLf)
            sb.Append("                                this.SubEntityItem.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            ' Any other table name is compared, case-insensitively, with both the managed entity's
            ' Name and its DisplayName. This reads EntityManager, so unknown table names need a
            ' non-null EntityManager. When Name and DisplayName are equal ignoring case, the value
            ' is written twice. No Update is called here; the finally in EvaluateIt saves Record.
            sb.Append("                 default:" & vbCrLf)
            sb.Append("                    if (tableName.ToUpper() == this.EntityManager.ManagedEntity.Name.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' This call binds to the (string, object) overload because value is typed object. The
            ' write therefore goes to Record through EntityManager's field list. For example, with
            ' ManagedEntity.Name "Invoice", SetValue("invoice", "Total", 10) misses every literal
            ' case, matches here after upper-casing, and writes Total on Record.
            sb.Append("                       this.SetValue(displayName, value);" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                    if (tableName.ToUpper() == this.EntityManager.ManagedEntity.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                       this.SetValue(displayName, value);" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                    break;" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' Every path returns "", so the result does not show whether a field matched. Table
            ' names are matched case-sensitively by the switch, so "contact" falls to the default
            ' branch.
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' Sets the field on the sub entity passed in, without Update. Unless that entity is
            ' Record, the finally in EvaluateIt does not save it, so the script has to. It returns
            ' true even when no field matched.
            sb.Append("                    private object SetValue(string displayName, object value, Act.Framework.CustomEntities.CustomSubEntity subEntity, Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> entityManager)" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                try" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            ' Only the descriptor found in entityManager decides the conversion and the write.
            ' subEntity is the target and is never compared with the manager.
            sb.Append("                                    foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in entityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                                    {" & vbCrLf)
            sb.Append("                                        if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                                        {" & vbCrLf)
            sb.Append("                                            switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                            {" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                default:" & vbCrLf)
            sb.Append("                                                    value = value.ToString();" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                            }" & vbCrLf)
            sb.Append("                                            cField1.SetValue(subEntity, value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                        }" & vbCrLf)
            sb.Append("                                    }" & vbCrLf)
            sb.Append("                                    return true;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                                catch (Exception ex)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    throw;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)

            ' Writes only to Record, through the field list of EntityManager, and relies on the
            ' finally in EvaluateIt for Update. It returns true even when no field matched.
            sb.Append("  private object SetValue(string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' Field names come from EntityManager's custom-entity descriptors. A script run with a
            ' Nothing manager throws here on its first call.
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' Record is written but not saved here. The finally in EvaluateIt saves Record after
            ' the script ends, so this change is saved even if the script throws later on.
            sb.Append("                        cField1.SetValue(this.Record, value);" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return true;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' Argument order differs from the table-name overload: the display name and value come
            ' first, then the entity. A string third argument binds to SetValue(tableName,
            ' displayName, value) instead. A literal null as third argument matches several
            ' overloads and does not compile. This overload sets the field but calls no Update, so
            ' the script has to call Update on the contact to keep the change. It returns true
            ' even when no field matched.
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Contacts.Contact contact)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            ' HostFramework.Contacts supplies the field list and the contact argument is the
            ' target, so the script can write any contact object it holds, not only the current
            ' one.
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' Only the first matching field is written before break leaves the loop. Later
            ' descriptors with the same display name are left untouched.
            sb.Append("                            cField1.SetValue(contact, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            ' As the contact overload: no Update, so the script saves the company, and true comes
            ' back whether or not a field matched.
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Companies.Company company)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                            cField1.SetValue(company, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            ' As the contact overload, for a group.
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Groups.Group group)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                            cField1.SetValue(group, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            ' As the contact overload, for an opportunity.
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Opportunities.Opportunity opportunity)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                            cField1.SetValue(opportunity, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)

            ' Returns null when no display name matches. Otherwise it returns the first match,
            ' compared ignoring case.
            sb.Append("        private Act.Framework.CustomEntities.CustomEntityFieldDescriptor GetFieldDescriptorByDisplayName(string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' This helper reads the EntityManager field, so it needs a manager even when Record is
            ' Nothing. The returned descriptor offers GetValue and SetValue, and a script can use
            ' them on Record directly after checking the result for null.
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' The descriptor object itself is handed to the script. Writes made through it are
            ' saved by the EvaluateIt finally only when they go to Record.
            sb.Append("                        return cField1;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return null;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            ' The parent item and its manager both come from
            ' Gallanex.Common.Classes.CustomSubEntity. When no parent item is found, nothing is
            ' written. tableName is not used. The parent is not updated here, so the script has to
            ' save it. The result is "" on every path.
            sb.Append("        private object SetValueParent(string tableName, string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' Act.Framework.CustomEntities is not among the using lines, so the Act type has to be
            ' written out in full, as here. This call goes through
            ' Gallanex.Common.Classes.CustomSubEntity, and it is compiled into every generated
            ' class whether or not the script uses it. The parent is looked up again from
            ' HostFramework, Record and EntityManager on each call.
            sb.Append("                Act.Framework.CustomEntities.CustomSubEntity ParentCustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityItemACT(this.HostFramework, this.Record, this.EntityManager);" & vbCrLf)
            sb.Append("                if (ParentCustomSubEntity != null)" & vbCrLf)
            sb.Append("               {" & vbCrLf)
            sb.Append("                    Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityParentManager = null;" & vbCrLf)
            ' The parent manager comes from a second call with the same three arguments, and the
            ' descriptors below come from it, not from EntityManager. A null manager together with
            ' a non-null parent makes the foreach throw, and the script receives that exception.
            sb.Append("                    EntityParentManager = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityManagerACT(this.HostFramework, this.Record, this.EntityManager);" & vbCrLf)
            sb.Append("                    if (ParentCustomSubEntity != null)" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' These are DBFieldDescriptors from GetFieldDescriptors. The Record helpers use
            ' GetCustomEntityFieldDescriptors on EntityManager instead, so both lists must carry
            ' the display name the script passes.
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in EntityParentManager.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                                cField1.SetValue(ParentCustomSubEntity, value);" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' An empty parent field gives "" whatever its type, unlike GetValue(displayName). With
            ' no parent item or no matching field, the result is also "".
            sb.Append("        private object GetValueParent(string tableName, string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' The parent and its manager are looked up on every call. A script that reads three
            ' parent fields therefore makes six lookups.
            sb.Append("                Act.Framework.CustomEntities.CustomSubEntity ParentCustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityItemACT(this.HostFramework, this.Record , this.EntityManager);" & vbCrLf)
            sb.Append("                if (ParentCustomSubEntity != null) " & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityParentManager = null;" & vbCrLf)
            sb.Append("                    EntityParentManager = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityManagerACT(this.HostFramework, this.Record, this.EntityManager);" & vbCrLf)
            sb.Append("                    if (ParentCustomSubEntity != null)" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in EntityParentManager.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                object val = cField1.GetValue(ParentCustomSubEntity);" & vbCrLf)
            sb.Append("                                if (val == null)" & vbCrLf)
            sb.Append("                                { return String.Empty; }" & vbCrLf)
            sb.Append("                                else" & vbCrLf)
            sb.Append("                                { return val; }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            sb.Append("}" & vbCrLf)
            sb.Append("}" & vbCrLf)

            ' References and output settings come from GallanexParameters. When HostFramework is
            ' Nothing, no references are added and the Act types declared in the generated class
            ' cannot resolve.
            Try
                ' *** Compile the code, once for each source: a later call with the same source runs
                ' the assembly compiled for the first (test mode compiles every time and keeps none)
                Dim cSource As String = sb.ToString()
                ' Reset so that in test mode, where the lookup below is skipped, the compile
                ' branch always runs.
                asm = Nothing
                If Not TestMode Then
                    ' The lock covers only the lookup, and compiling happens outside it. Two
                    ' threads with the same new source can both compile, and the later store
                    ' replaces the earlier assembly under the same key.
                    SyncLock m_oAssemblyCache
                        ' TryGetValue leaves asm Nothing on a miss, and that sends control into
                        ' the compile branch below.
                        m_oAssemblyCache.TryGetValue(cSource, asm)
                    End SyncLock
                End If
                ' Nothing here means either test mode or a source that has not been compiled yet.
                If asm Is Nothing Then
                    ' CodeDom providers report compile failures in results.Errors instead of
                    ' throwing, so the checks below find them. The parameters come from the
                    ' two-argument GallanexParameters, which rebuilds the reference list for every
                    ' compile. A cache hit skips it entirely.
                    results = provider.CompileAssemblyFromSource(GallanexParameters(HostApplication, HostFramework),
                                                          cSource)

                    ' Test mode only compiles. The reported entries, possibly none, go to
                    ' CompilerErrors and Nothing is returned whether compilation succeeded or not. The
                    ' script does not run, so no field is read or written.
                    If TestMode Then
                        ' results.Errors holds warnings as well as errors. A caller reading
                        ' CompilerErrors after a test run has to check HasErrors or each entry's
                        ' IsWarning to tell a clean compile from a failed one.
                        Me.CompilerErrors = results.Errors
                        Return Nothing
                    End If

                    ' HasErrors ignores warnings, so a compile that produced only warnings goes on
                    ' to run the script.
                    If results.Errors.HasErrors Then
                        ' The full collection is kept here; the message thrown below holds at most ten
                        ' entries, with the two filtered texts removed.
                        Me.CompilerErrors = results.Errors

                        ' Each listed entry shows its generated line minus 35. With the script
                        ' starting on the 36th line, an error on the script's second line, the
                        ' 37th, reads "Line: 2". An error in the using line for
                        ' Gallanex.Common.Classes, the 11th, reads "Line: -24". Errors inside
                        ' cSharpFunctions or the helpers get numbers past the script's end.
                        Dim sErrorMessage As String = ""
                        Dim iCount As Integer = 0

                        ' The loop walks warnings as well as errors, because both sit in the same
                        ' collection. Warnings therefore appear in the message and use up slots of
                        ' the ten-entry limit.
                        For Each er As System.CodeDom.Compiler.CompilerError In results.Errors
                            ' Entries with these two texts are left out of the message. The
                            ' unreachable-code entry is expected whenever the script returns on every
                            ' path, because the wrapper always appends "return null;" after the try
                            ' block.
                            If er.ErrorText <> "Unreachable code detected" AndAlso
                                Not er.ErrorText.Contains("you may need to supply runtime policy") Then
                                ' Lines are separated by vbCr only. The replace shortens member names:
                                ' "dValuate.EvalRunTime.GetValue(string, string)" becomes
                                ' "GetValue(string, string)".
                                sErrorMessage += "Line: " & (er.Line - 35).ToString & vbCr & er.ErrorText.Replace("dValuate.EvalRunTime.", "") & vbCr & vbCr
                            End If
                            ' The counter also advances for skipped entries, so the limit of 10 counts
                            ' every entry, not only the shown ones. For example, 3 skipped and 7 shown
                            ' entries still end the loop. With exactly 10 entries the limit note is
                            ' added even though nothing was dropped.
                            iCount += 1
                            If iCount = 10 Then
                                sErrorMessage += " ERR: error count exceeded 10" & vbCr & vbCr
                                Exit For
                            End If
                        Next

                        ' This Throw sits outside the inner Try below, so it is not wrapped as
                        ' "Errors On Compile.". It passes through both outer catches, and the
                        ' caller sees the "Compile Errors:" text directly.
                        Throw New System.Exception("Compile Errors: " & vbCr & vbCr & sErrorMessage)
                    End If
                End If

                Dim LineFound As Boolean = True
                ' Everything from loading the assembly to invoking EvaluateIt runs inside this
                ' Try. The two catches below decide how each kind of failure is reported.
                Try
                    If asm Is Nothing Then
                        ' When GallanexParameters chose on-disk output, CompiledAssembly loads the
                        ' assembly from the written file. Any load failure is caught below and
                        ' wrapped.
                        asm = results.CompiledAssembly
                        SyncLock m_oAssemblyCache
                            ' Stored only after a successful compile outside test mode. A failed
                            ' compile has already thrown before this point and leaves no entry, so
                            ' the same broken source is compiled again on the next call.
                            m_oAssemblyCache(cSource) = asm
                        End SyncLock
                    End If
                    ' The name "dValuate.EvalRunTime" has to match the namespace and class written
                    ' into sb above, and "EvaluateIt" has to match the generated method. The
                    ' error-text cleanup above strips the same "dValuate.EvalRunTime." prefix. If
                    ' one is renamed without the others, CreateInstance returns Nothing and the
                    ' next line throws. That reaches the caller wrapped as "Errors On Compile.".
                    evalInstance = asm.CreateInstance("dValuate.EvalRunTime")
                    [cType] = evalInstance.GetType()

                    ' Nothing comes back when the class has no public method of that name. Invoke
                    ' then throws on Nothing, and the failure is reported as "Errors On Compile.".
                    oMethod = [cType].GetMethod("EvaluateIt")

                    Dim oResult As Object = Nothing
                    Dim eoResult As Exception = Nothing

                    Dim stopWatch As Stopwatch = Stopwatch.StartNew()
                    ' Processes queued window messages before the script starts. The script then
                    ' runs synchronously on this thread, so the UI stays unresponsive until it
                    ' returns.
                    Application.DoEvents()
                    Threading.Thread.Sleep(1)
                    Dim stopped As Boolean = False

                    ' The array order has to match the EvaluateIt parameter list: HostApplication,
                    ' HostFramework, Form, Record, EntityManager. Invoke converts each Object to
                    ' the declared Act type. A runtime type that does not fit raises
                    ' ArgumentException, which is wrapped below as "Errors On Compile.". Nothing
                    ' is accepted for every slot.
                    oResult = oMethod.Invoke(evalInstance, New [Object]() {HostApplication, HostFramework, cForm,
                                                                                               CustomSubEntity, EntityManager})
                    stopWatch.[Stop]()

                    If stopWatch.ElapsedMilliseconds > 5000 Then

                    End If

                    ' The value is the script's return, boxed if it is a value type. For example,
                    ' a one-line script "1 + 2" becomes "return 1 + 2;", and the caller receives
                    ' an Integer 3 typed as Object. A script that ends without returning yields
                    ' Nothing.
                    Return oResult

                Catch e As System.Reflection.TargetInvocationException
                    ' Invoke wraps script exceptions in TargetInvocationException. Rethrowing the
                    ' inner one lets the caller see the script's own exception type and message.
                    Throw e.InnerException
                Catch ex As Exception
                    ' Other failures in this block, such as loading the assembly, creating the
                    ' instance or converting arguments, are reported as "Errors On Compile." with
                    ' the original exception as InnerException.
                    Throw New System.Exception("Errors On Compile.", ex)
                End Try

            Catch ex As Exception
                ' Every exception from the compile-and-run block passes through here with its type
                ' and message unchanged. That means the "Compile Errors:" text, the "Errors On
                ' Compile." wrapper, or the script's own exception unwrapped above.
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like Eval, except for three things. EvaluateIt takes an Activity as a sixth argument
    ''' and exposes it to the script as the Activity field. No extra functions can be added. Every
    ''' GetValue helper returns "" for an empty field.
    ''' </summary>
    Public Function EvalActivity(ByVal cSharpCode As String, ByVal cForm As Form, ByVal CustomSubEntity As Object,
                                   ByVal EntityManager As Object, ByVal TestMode As Boolean,
                                  ByVal Activity As Object) As Object
        ' *** Create a code provider
        Dim provider As CodeDomProvider = New RoslynCSharpCodeProvider

        ' *** Setup our compiler parameters - we're not outputing an exe or debug info
        Dim oParameters As New CompilerParameters()
        oParameters.CompilerOptions = "/t:library /optimize+"                  ' Library not EXE
        oParameters.GenerateInMemory = True                       ' in memory assembly
        oParameters.IncludeDebugInformation = False            ' and no debug info

        Dim results As CompilerResults

        Dim asm As Reflection.Assembly
        ' Same role as evalInstance in Eval: a fresh EvalRunTime is created for every call.
        Dim eval As Object = Nothing
        Dim instance As Object = Nothing

        ' Same structure as in Eval. A Nothing cSharpCode and any compile or run failure leave
        ' through the catch at the end of this method.
        Try
            Dim oMethod As System.Reflection.MethodInfo
            Dim [cType] As Type

            ' *** Build up a compilation unit to take care of namespaces, class etc.
            Dim sb As New StringBuilder("")
            ' The header matches Eval's line for line. The two sources only start to differ at the
            ' fields, where Activity is added.
            sb.Append("using System;" & vbCrLf)
            sb.Append("using System.Collections;" & vbCrLf)
            sb.Append("using System.Collections.Generic;" & vbCrLf)
            sb.Append("using System.Runtime.InteropServices;" & vbCrLf)
            sb.Append("using System.Xml;" & vbCrLf)
            sb.Append("using System.Data;" & vbCrLf)
            sb.Append("using System.Drawing;" & vbCrLf)
            sb.Append("using System.Windows.Forms;" & vbCrLf)
            sb.Append("using Microsoft.CSharp;" & vbCrLf)
            sb.Append("using Microsoft.VisualBasic;" & vbCrLf)
            sb.Append("using Gallanex.Common.Classes;" & vbCrLf)
            sb.Append("using Gallanex.Common.Views;" & vbCrLf)
            sb.Append("using Gallanex.Common.Data;" & vbCrLf)
            sb.Append("using Gallanex.Common.Utilities;" & vbCrLf)
            sb.Append("using Gallanex.Common.DocEngine;" & vbCrLf)
            sb.Append("using Gallanex.Common.Toolkit;" & vbCrLf)

            Dim flagUsing As Boolean = False
            sb.Append("using Act.Shared.Collections;" & vbCrLf)
            sb.Append("namespace dValuate {" & vbCrLf)

            ' *** Define a class that can be the Evaluation interface
            sb.Append("class EvalRunTime {" & vbCrLf)

            ' *** A host level variable - this is option, but good practice 
            ' *** if you need to expose internal components to you scripts
            sb.Append("private Act.UI.ActApplication HostApplication;" & vbCrLf)
            sb.Append("private Act.UI.ActApplication App;" & vbCrLf)
            sb.Append("private Act.Framework.ActFramework HostFramework;" & vbCrLf)
            sb.Append("private System.Windows.Forms.Form Form;" & vbCrLf)
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntity Record;" & vbCrLf)
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntity SubEntityItem;" & vbCrLf)
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager;" & vbCrLf)
            ' Only scripts use this field, because none of the helpers in this class reads or
            ' writes it. The finally in EvaluateIt saves Record only, so a script that changes the
            ' activity has to save it itself.
            sb.Append("private Act.Framework.Activities.Activity Activity;" & vbCrLf)

            ' *** Provide a single interface method that we'll expose - this is 
            ' *** what we'll make calls against
            sb.Append("public object EvaluateIt( ")
            sb.Append("       Act.UI.ActApplication HostApplication, ")
            sb.Append("       Act.Framework.ActFramework HostFramework,  ")
            sb.Append("       System.Windows.Forms.Form Form,  ")
            sb.Append("       Act.Framework.CustomEntities.CustomSubEntity Record, ")
            sb.Append("       Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager, ")
            sb.Append("       Act.Framework.Activities.Activity Activity ")
            sb.Append("       ) {" & vbCrLf)
            sb.Append("try{" & vbCrLf)
            sb.Append("this.HostApplication = HostApplication;" & vbCrLf)
            sb.Append("this.App = HostApplication;" & vbCrLf)
            sb.Append("this.HostFramework = HostFramework;" & vbCrLf)
            sb.Append("this.Form = Form;" & vbCrLf)
            sb.Append("this.Record = Record;" & vbCrLf)
            sb.Append("this.SubEntityItem = Record;" & vbCrLf)
            sb.Append("this.EntityManager = EntityManager;" & vbCrLf)
            ' Activity is the only state added compared with Eval. It may be Nothing.
            sb.Append("this.Activity = Activity;" & vbCrLf)

            ' *** Make sure a return value is set - the code should have it
            If Not cSharpCode.Contains("ExecuteCommand") Then
                ' Unlike Eval, declarations and SetValue calls are not excluded here. A one-line
                ' "string s = \"x\"" becomes "return string s = \"x\";" and fails to compile. A
                ' one-line SetValue(...) call becomes "return SetValue(...);", which compiles
                ' because SetValue returns object.
                If Not cSharpCode.ToUpper().Contains("RETURN ") And Not cSharpCode.Contains(vbCr) Then
                    ' For example, "Record != null" becomes "return Record != null;", and the
                    ' caller receives a boxed Boolean.
                    cSharpCode = "return " & cSharpCode & ";"
                End If
            End If
            If cSharpCode.StartsWith("Return ") Then
                cSharpCode = "return " & cSharpCode.Substring(7)
            End If

            If Not cSharpCode.Contains(";") Then
                ' As in Eval, a terminator is added only if no semicolon appears anywhere. A
                ' multi-line script with no semicolons gets a single "; " at its very end.
                cSharpCode = cSharpCode & "; "
            End If

            ' *** Now, add the actual user provided code
            sb.Append(cSharpCode & vbCrLf)
            sb.Append("}catch (Exception ex){" & vbCrLf)
            sb.Append("throw;" & vbCrLf)
            sb.Append("}" & vbCrLf)
            sb.Append("finally {" & vbCrLf)
            sb.Append("if (this.Record != null)" & vbCrLf)
            sb.Append("this.Record.Update();" & vbCrLf)
            sb.Append("}" & vbCrLf)
            ' *** Make sure to return a value - even if not related
            sb.Append("return null;" & vbCrLf)
            ' EvaluateIt ends here and the helpers follow at once. There is no functions
            ' parameter, so the source, and with it the cache key, depends on cSharpCode alone.
            sb.Append("}" & vbCrLf)

            ' Every GetValue variant in this class returns "" for an empty field, whatever its
            ' type. The same script can therefore see different values: an empty Currency field
            ' reads as 0m through Eval but as "" here.
            sb.Append("        private object GetValue(string tableName, string displayName) " & vbCrLf)
            sb.Append("        { " & vbCrLf)
            sb.Append("            try " & vbCrLf)
            sb.Append("            { " & vbCrLf)
            sb.Append("                switch (tableName) " & vbCrLf)
            sb.Append("                { " & vbCrLf)
            sb.Append("                    case ""Contact"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentContact);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            } " & vbCrLf)
            sb.Append("                        } " & vbCrLf)
            sb.Append("                        break; " & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                    case ""Company"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentCompany);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            } " & vbCrLf)
            sb.Append("                        } " & vbCrLf)
            sb.Append("                        break; " & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                    case ""Group"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentGroup);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            } " & vbCrLf)
            sb.Append("                        } " & vbCrLf)
            sb.Append("                        break; " & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                    case ""Opportunity"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentOpportunity);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Companies.Company company)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' Reads from the company argument through the Companies field list. As in Eval's
            ' version, tableName plays no part in the lookup.
            sb.Append("                        object val = cField1.GetValue(company);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                        { return String.Empty; }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Contacts.Contact contact)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(contact);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                        { return String.Empty; }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Groups.Group group)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(group);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                        { return String.Empty; }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' Returns "" for an empty Record field of any type. For example, an empty Currency
            ' field gives "", so Convert.ToDecimal(GetValue("Amount")) throws FormatException
            ' here, while the same script through Eval receives 0m and gives 0.
            sb.Append("        private object GetValue(string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(this.Record);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' New to get value of a sub entity
            sb.Append("" & vbCrLf)
            sb.Append("                private object GetValue(string displayName, Act.Framework.CustomEntities.CustomSubEntity subEntity, Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> entityManager)" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    try" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in entityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                object val = cField1.GetValue(subEntity);" & vbCrLf)
            sb.Append("                                if (val == null)" & vbCrLf)
            sb.Append("                                { return String.Empty; }" & vbCrLf)
            sb.Append("                                else" & vbCrLf)
            sb.Append("                                { return val; }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        return String.Empty;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                    catch (Exception ex)" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        throw;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)

            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Opportunities.Opportunity opportunity)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        object val = cField1.GetValue(opportunity);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                        { return String.Empty; }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' Identical to Eval's table-name SetValue. The current Contact, Company, Group or
            ' Opportunity, or SubEntityItem for "Product", is written and saved at once. Any other
            ' name goes to the default branch and the Record writer.
            sb.Append("        private object SetValue(string tableName , string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                switch (tableName)" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    case ""Contact"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentContact, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentContact.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("                    case ""Company"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies .GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentCompany, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentCompany.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("                    case ""Group"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentGroup, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentGroup.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("                    case ""Opportunity"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentOpportunity, value);" & vbCrLf)
            sb.Append("                                this.HostApplication.ApplicationState.CurrentOpportunity.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' Product writes use the opportunity product field list and SubEntityItem, which holds
            ' the same reference as Record. With no Record passed, the save on the following lines
            ' throws.
            sb.Append("                    case ""Product"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Products.OpportunityProductManager.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                                cField1.SetValue(SubEntityItem, value);" & vbCrLf)
            sb.Append("                                this.SubEntityItem.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("                 default:" & vbCrLf)
            sb.Append("                    if (tableName.ToUpper() == this.EntityManager.ManagedEntity.Name.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                       this.SetValue(displayName, value);" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                    if (tableName.ToUpper() == this.EntityManager.ManagedEntity.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                       this.SetValue(displayName, value);" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                    break;" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            sb.Append("                    private object SetValue(string displayName, object value, Act.Framework.CustomEntities.CustomSubEntity subEntity, Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> entityManager)" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                try" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in entityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                                    {" & vbCrLf)
            sb.Append("                                        if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                                        {" & vbCrLf)
            sb.Append("                                            switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                            {" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                                    value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                                default:" & vbCrLf)
            sb.Append("                                                    value = value.ToString();" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                            }" & vbCrLf)
            sb.Append("                                            cField1.SetValue(subEntity, value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                        }" & vbCrLf)
            sb.Append("                                    }" & vbCrLf)
            sb.Append("                                    return true;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                                catch (Exception ex)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    throw ;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)

            sb.Append("  private object SetValue(string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                        cField1.SetValue(this.Record, value);" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return true;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Contacts.Contact contact)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                            cField1.SetValue(contact, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Companies.Company company)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                            cField1.SetValue(company, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Groups.Group group)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                            cField1.SetValue(group, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Opportunities.Opportunity opportunity)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append(" 	                      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                            cField1.SetValue(opportunity, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            sb.Append("        private Act.Framework.CustomEntities.CustomEntityFieldDescriptor GetFieldDescriptorByDisplayName(string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        return cField1;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return null;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            ' Same parent writer as in Eval. Because it calls
            ' Gallanex.Common.Classes.CustomSubEntity, every EvalActivity script also needs the
            ' Classes DLL referenced in order to compile at all.
            sb.Append("        private object SetValueParent(string tableName, string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                Act.Framework.CustomEntities.CustomSubEntity ParentCustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityItemACT(this.HostFramework, this.Record, this.EntityManager);" & vbCrLf)
            sb.Append("                if (ParentCustomSubEntity != null)" & vbCrLf)
            sb.Append("               {" & vbCrLf)
            sb.Append("                    Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityParentManager = null;" & vbCrLf)
            sb.Append("                    EntityParentManager = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityManagerACT(this.HostFramework, this.Record, this.EntityManager);" & vbCrLf)
            sb.Append("                    if (ParentCustomSubEntity != null)" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in EntityParentManager.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Time:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                                cField1.SetValue(ParentCustomSubEntity, value);" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("" & vbCrLf)
            sb.Append("        private object GetValueParent(string tableName, string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                Act.Framework.CustomEntities.CustomSubEntity ParentCustomSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityItemACT(this.HostFramework, this.Record , this.EntityManager);" & vbCrLf)
            sb.Append("                if (ParentCustomSubEntity != null) " & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityParentManager = null;" & vbCrLf)
            sb.Append("                    EntityParentManager = Gallanex.Common.Classes.CustomSubEntity.GetParentEntityManagerACT(this.HostFramework, this.Record, this.EntityManager);" & vbCrLf)
            sb.Append("                    if (ParentCustomSubEntity != null)" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in EntityParentManager.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                object val = cField1.GetValue(ParentCustomSubEntity);" & vbCrLf)
            sb.Append("                                if (val == null)" & vbCrLf)
            sb.Append("                                { return String.Empty; }" & vbCrLf)
            sb.Append("                                else" & vbCrLf)
            sb.Append("                                { return val; }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("}" & vbCrLf)
            sb.Append("}" & vbCrLf)

            Try
                ' *** Compile the code, once for each source: a later call with the same source runs
                ' the assembly compiled for the first (test mode compiles every time and keeps none)
                Dim cSource As String = sb.ToString()
                asm = Nothing
                If Not TestMode Then
                    SyncLock m_oAssemblyCache
                        m_oAssemblyCache.TryGetValue(cSource, asm)
                    End SyncLock
                End If
                If asm Is Nothing Then
                    ' Uses the same two-argument parameters as Eval, so the references depend on
                    ' both HostApplication and HostFramework of this instance.
                    results = provider.CompileAssemblyFromSource(GallanexParameters(HostApplication, HostFramework),
                                                          cSource)

                    ' As in Eval, test mode stores the compile entries and returns Nothing without
                    ' running the script.
                    If TestMode Then
                        Me.CompilerErrors = results.Errors
                        Return Nothing
                    End If

                    If results.Errors.HasErrors Then
                        Me.CompilerErrors = results.Errors

                        Dim sErrorMessage As String = ""
                        Dim iCount As Integer = 0

                        For Each er As System.CodeDom.Compiler.CompilerError In results.Errors
                            If er.ErrorText <> "Unreachable code detected" AndAlso
                                Not er.ErrorText.Contains("you may need to supply runtime policy") Then
                                ' Eight fields and eight assignments put the script on the 38th
                                ' line here, two lines later than in Eval, so 37 is subtracted. An
                                ' error on the script's third line, the 40th, reads "Line: 3".
                                sErrorMessage += "Line: " & (er.Line - 37).ToString & vbCr & er.ErrorText.Replace("dValuate.EvalRunTime.", "") & vbCr & vbCr
                            End If
                            iCount += 1
                            If iCount = 10 Then
                                sErrorMessage += " ERR: error count exceeded 10" & vbCr & vbCr
                                Exit For
                            End If
                        Next

                        Throw New System.Exception("Compile Errors: " & vbCr & vbCr & sErrorMessage)
                    End If
                End If

                Dim LineFound As Boolean = True
                Try
                    If asm Is Nothing Then
                        asm = results.CompiledAssembly
                        SyncLock m_oAssemblyCache
                            m_oAssemblyCache(cSource) = asm
                        End SyncLock
                    End If
                    eval = asm.CreateInstance("dValuate.EvalRunTime")
                    [cType] = eval.GetType()

                    oMethod = [cType].GetMethod("EvaluateIt")

                    Dim oResult As Object = Nothing
                    Dim eoResult As Exception = Nothing

                    Dim stopWatch As Stopwatch = Stopwatch.StartNew()
                    Application.DoEvents()
                    Threading.Thread.Sleep(1)
                    Dim stopped As Boolean = False

                    ' Same rule as in Eval, with Activity as the sixth element to match the sixth
                    ' EvaluateIt parameter.
                    oResult = oMethod.Invoke(eval, New [Object]() {HostApplication, HostFramework, cForm,
                                                                                               CustomSubEntity, EntityManager, Activity})
                    stopWatch.[Stop]()

                    If stopWatch.ElapsedMilliseconds > 5000 Then

                    End If

                    ' This is whatever the script returned, or Nothing if it ran past its end.
                    Return oResult

                Catch e As System.Reflection.TargetInvocationException
                    ' The inner exception is thrown as the result. A caller catching
                    ' FormatException from a SetValue conversion, for example, sees that exception
                    ' directly, not a TargetInvocationException.
                    Throw e.InnerException
                Catch ex As Exception
                    ' Wraps failures outside the script itself. One example is argument conversion
                    ' when Activity is not an Act.Framework.Activities.Activity.
                    Throw New System.Exception("Errors On Compile.", ex)
                End Try

            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns a comma-separated list ending in a comma. GallanexParameters splits it on "," and
    ''' drops the empty last entry, so no path here may contain a comma. This overload finds Act.UI
    ''' by path in the 64-bit GAC instead of from the loaded application.
    ''' </summary>
    Public Shared Function AssembliesToReference(ByVal HostFramework As Object) As String
        ' Builds the list in a single pass: fixed framework DLL names, the framework assembly's
        ' own path, the Act.UI family from the GAC_64 folder, and then add-on DLLs found beside
        ' the entry assembly.
        Try
            ' The list grows by appending "name," for each entry. The result always has a trailing
            ' comma, and the caller relies on splitting it on ",".
            Dim sAssembliesToReference As String = String.Empty

            '' First, we need to add the assemblies
            '' Required by the scripting engine. You can, of course, add or remove
            '' assemblies here as you desire.
            sAssembliesToReference &= "mscorlib.dll,"
            ' Bare file names such as system.dll are passed on as they are, and finding them is
            ' left to the compiler. Every entry added after these is a full path.
            sAssembliesToReference &= "system.dll,"
            sAssembliesToReference &= "system.xml.dll,"
            sAssembliesToReference &= "system.data.dll,"
            sAssembliesToReference &= "system.drawing.dll,"
            sAssembliesToReference &= "System.Windows.Forms.dll,"
            sAssembliesToReference &= "Microsoft.VisualBasic.dll,"
            ' HostFramework must not be Nothing; calling GetType on it would throw.
            sAssembliesToReference &= HostFramework.GetType.Assembly.Location & ","

            Dim FrameworksPath As String = Computer.JustPath(HostFramework.GetType.Assembly.Location)

            ' Keeps only the text after the last backslash of the framework folder. Act.UI is then
            ' looked up under that same folder name, so both have to sit in matching GAC folders.
            FrameworksPath = FrameworksPath.Substring(FrameworksPath.LastIndexOf("\") + 1)

            ' Only this fixed folder under C:\WINDOWS is searched. If the file is absent, Act.UI
            ' is not referenced, and the Act.UI.ActApplication fields of the generated class fail
            ' to compile.
            Dim sFile As String = "C:\WINDOWS\Microsoft.Net\assembly\GAC_64\Act.UI\" & FrameworksPath & "\Act.UI.dll"
            ' Probing with File.Exists means a missing Act.UI surfaces only later, as compile
            ' errors on every Act.UI.ActApplication field of the generated class.
            If System.IO.File.Exists(sFile) Then
                sAssembliesToReference &= sFile & ","
            End If

            ' Replace changes every "Act.UI" in the path, in the folder and file name alike.
            ' "...\GAC_64\Act.UI\<folder>\Act.UI.dll" becomes
            ' "...\GAC_64\Act.UI.Core\<folder>\Act.UI.Core.dll".
            If System.IO.File.Exists(sFile.Replace("Act.UI", "Act.UI.Core")) Then
                sAssembliesToReference &= sFile.Replace("Act.UI", "Act.UI.Core") & ","
            End If

            ' The 64-bit GAC is tried first, then the architecture-neutral GAC_MSIL. At most one
            ' copy is added.
            If System.IO.File.Exists(sFile.Replace("Act.UI", "Act.Shared.Collections")) Then
                ' Probed under GAC_64 with the framework's folder name. The "using
                ' Act.Shared.Collections" line of every generated class depends on one of these
                ' two probes succeeding.
                sAssembliesToReference &= sFile.Replace("Act.UI", "Act.Shared.Collections") & ","
            Else
                ' The fallback rewrites the path that was already replaced.
                ' "...\GAC_64\Act.Shared.Collections\<folder>\Act.Shared.Collections.dll" becomes
                ' "...\GAC_MSIL\Act.Shared.Collections\<folder>\Act.Shared.Collections.dll". The
                ' folder name is kept, so the MSIL copy must sit in a folder with the same name.
                If System.IO.File.Exists(sFile.Replace("Act.UI", "Act.Shared.Collections").Replace("\GAC_64\", "\GAC_MSIL\")) Then
                    sAssembliesToReference &= sFile.Replace("Act.UI", "Act.Shared.Collections").Replace("\GAC_64\", "\GAC_MSIL\") & ","
                End If
            End If

            ' And, lets not forget to add in the reference to our Host
            ' and this executable itself
            Dim sAppPath As String = Computer.JustPath(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Plugins\"
            ' Add-on DLLs are looked for in a Plugins folder beside the entry assembly. Only when
            ' no such folder exists are they looked for beside the entry assembly itself; the two
            ' places are never combined. GetEntryAssembly returns Nothing when the process was
            ' started from unmanaged code, and the line above then throws.
            If Not Directory.Exists(sAppPath) Then
                ' The fallback path also ends in a backslash, so the file names below are appended
                ' the same way in both cases.
                sAppPath = Computer.JustPath(System.Reflection.Assembly.GetEntryAssembly.Location) & "\"
            End If

            ' All Project DLL Needed to register the compiler that will BE STANDARD
            sAssembliesToReference &= sAppPath & "Gallanex.Common.Utilities.v12.dll,"
            ' Only paths are built here. Nothing is referenced until one of the File.Exists checks
            ' below succeeds.
            Dim ToolkitPath As String = sAppPath & "Gallanex.Common.Toolkit.v12.dll"
            Dim ToolkitLitePath As String = sAppPath & "Gallanex.Common.Toolkit.Lite.v12.dll"
            Dim ToolkitVisualPath As String = sAppPath & "Gallanex.Common.Toolkit.Visual.v12.dll"
            Dim ToolkitRunTimePath As String = sAppPath & "Gallanex.Common.Toolkit.RunTime.v12.dll"

            ' Only the first Toolkit variant found is referenced, checked in this order: full,
            ' Lite, Visual, RunTime.
            If File.Exists(ToolkitPath) Then
                ' At most one Toolkit DLL goes in, so the using line for Gallanex.Common.Toolkit
                ' resolves against whichever variant was found first.
                sAssembliesToReference &= ToolkitPath & ","
            ElseIf File.Exists(ToolkitLitePath) Then
                sAssembliesToReference &= ToolkitLitePath & ","
            ElseIf File.Exists(ToolkitVisualPath) Then
                sAssembliesToReference &= ToolkitVisualPath & ","
            ElseIf File.Exists(ToolkitRunTimePath) Then
                sAssembliesToReference &= ToolkitRunTimePath & ","
            End If

            ' Each of these DLLs is optional here. A missing one is skipped silently and shows up
            ' only as a compile error on the matching using line of the generated code.
            Dim ClassesPath As String = sAppPath & "Gallanex.Common.Classes.v12.dll"
            ' Needed by the using line and also by the parent helpers, which call
            ' Gallanex.Common.Classes.CustomSubEntity in every generated class. Without it, no
            ' script compiles.
            If File.Exists(ClassesPath) Then
                sAssembliesToReference &= ClassesPath & ","
            End If

            Dim DataPath As String = sAppPath & "Gallanex.Common.Data.v12.dll"
            ' Like Views and DocEngine below, this DLL backs one using line of the generated code
            ' and nothing else in it.
            If File.Exists(DataPath) Then
                sAssembliesToReference &= DataPath & ","
            End If

            Dim ViewsPath As String = sAppPath & "Gallanex.Common.Views.v12.dll"
            If File.Exists(ViewsPath) Then
                sAssembliesToReference &= ViewsPath & ","
            End If
            Dim UtilitiesPath As String = sAppPath & "Gallanex.Common.Utilities.v12.dll"
            If File.Exists(UtilitiesPath) Then
                sAssembliesToReference &= UtilitiesPath & ","
            End If
            Dim DocsPath As String = sAppPath & "Gallanex.Common.DocEngine.v12.dll"
            If File.Exists(DocsPath) Then
                sAssembliesToReference &= DocsPath & ","
            End If

            AssembliesToReference = sAssembliesToReference

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Unlike the one-argument overload, Act.UI comes from the location of the loaded
    ''' HostApplication, so no GAC folder is assumed. When HostApplication is Nothing, no Act.UI,
    ''' Act.UI.Core or Act.Shared.Collections reference is added.
    ''' </summary>
    Public Shared Function AssembliesToReference(ByVal HostApplication As Object, ByVal HostFramework As Object) As String
        Try
            Dim sAssembliesToReference As String = String.Empty

            '' First, we need to add the assemblies
            '' Required by the scripting engine. You can, of course, add or remove
            '' assemblies here as you desire.
            sAssembliesToReference &= "mscorlib.dll,"
            sAssembliesToReference &= "system.dll,"
            sAssembliesToReference &= "system.xml.dll,"
            sAssembliesToReference &= "system.data.dll,"
            sAssembliesToReference &= "system.drawing.dll,"
            sAssembliesToReference &= "System.Windows.Forms.dll,"
            sAssembliesToReference &= "Microsoft.VisualBasic.dll,"
            ' HostFramework must not be Nothing here, because GetType on Nothing throws
            ' NullReferenceException. GallanexParameters calls this overload only after checking
            ' that.
            sAssembliesToReference &= HostFramework.GetType.Assembly.Location & ","

            If HostApplication IsNot Nothing Then
                ' When HostApplication is an Act.UI.ActApplication, this entry is what lets the
                ' generated ActApplication fields resolve, whatever folder the host was loaded
                ' from.
                sAssembliesToReference &= HostApplication.GetType.Assembly.Location & ","

                ' As in the other overload, every "Act.UI" in the location is replaced, in the
                ' folder name as well as the file name.
                If System.IO.File.Exists(HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.UI.Core")) Then
                    ' For example, "...\Act.UI\<folder>\Act.UI.dll" is probed as
                    ' "...\Act.UI.Core\<folder>\Act.UI.Core.dll", and the reference is added only
                    ' if that file exists.
                    sAssembliesToReference &= HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.UI.Core") & ","
                End If

                ' The path as loaded is tried first. If it is not found there, GAC_64 is swapped
                ' for GAC_MSIL, and at most one copy is added.
                If System.IO.File.Exists(HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections")) Then
                    sAssembliesToReference &= HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections") & ","
                Else
                    If System.IO.File.Exists(HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections").Replace("\GAC_64\", "\GAC_MSIL\")) Then
                        sAssembliesToReference &= HostApplication.GetType.Assembly.Location.Replace("Act.UI", "Act.Shared.Collections").Replace("\GAC_64\", "\GAC_MSIL\") & ","
                    End If
                End If
            End If

            ' And, lets not forget to add in the reference to our Host
            ' and this executable itself
            Dim sAppPath As String = Computer.JustPath(System.Reflection.Assembly.GetEntryAssembly.Location) & "\Plugins\"
            If Not Directory.Exists(sAppPath) Then
                sAppPath = Computer.JustPath(System.Reflection.Assembly.GetEntryAssembly.Location) & "\"
            End If

            ' All Project DLL Needed to register the compiler that will BE STANDARD
            sAssembliesToReference &= sAppPath & "Gallanex.Common.Utilities.v12.dll,"
            Dim ToolkitPath As String = sAppPath & "Gallanex.Common.Toolkit.v12.dll"
            Dim ToolkitLitePath As String = sAppPath & "Gallanex.Common.Toolkit.Lite.v12.dll"
            Dim ToolkitVisualPath As String = sAppPath & "Gallanex.Common.Toolkit.Visual.v12.dll"
            Dim ToolkitRunTimePath As String = sAppPath & "Gallanex.Common.Toolkit.RunTime.v12.dll"

            If File.Exists(ToolkitPath) Then
                sAssembliesToReference &= ToolkitPath & ","
            ElseIf File.Exists(ToolkitLitePath) Then
                sAssembliesToReference &= ToolkitLitePath & ","
            ElseIf File.Exists(ToolkitVisualPath) Then
                sAssembliesToReference &= ToolkitVisualPath & ","
            ElseIf File.Exists(ToolkitRunTimePath) Then
                sAssembliesToReference &= ToolkitRunTimePath & ","
            End If

            Dim ClassesPath As String = sAppPath & "Gallanex.Common.Classes.v12.dll"
            If File.Exists(ClassesPath) Then
                sAssembliesToReference &= ClassesPath & ","
            End If

            Dim DataPath As String = sAppPath & "Gallanex.Common.Data.v12.dll"
            If File.Exists(DataPath) Then
                sAssembliesToReference &= DataPath & ","
            End If

            Dim ViewsPath As String = sAppPath & "Gallanex.Common.Views.v12.dll"
            If File.Exists(ViewsPath) Then
                sAssembliesToReference &= ViewsPath & ","
            End If
            Dim UtilitiesPath As String = sAppPath & "Gallanex.Common.Utilities.v12.dll"
            If File.Exists(UtilitiesPath) Then
                sAssembliesToReference &= UtilitiesPath & ","
            End If
            Dim DocsPath As String = sAppPath & "Gallanex.Common.DocEngine.v12.dll"
            If File.Exists(DocsPath) Then
                sAssembliesToReference &= DocsPath & ","
            End If

            AssembliesToReference = sAssembliesToReference

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    '''  AN ATTEMPT TO USE THESE CLASSES FOR ANY CLASS
    ''' </summary>
    Shared Function GallanexParameters(ByVal HostApplication As Object, ByVal HostFramework As Object) As System.CodeDom.Compiler.CompilerParameters
        Try
            ' A new parameter object is built for every call. The Eval methods call this for each
            ' compile, so the reference list and the existence check below are evaluated anew for
            ' every source that is not cached.
            Dim Params As New System.CodeDom.Compiler.CompilerParameters

            ' Without HostFramework, the parameters carry no references at all.
            If HostFramework IsNot Nothing Then
                ' Splitting on "," yields one entry per reference plus an empty last one. For
                ' example, "a.dll,b.dll," gives "a.dll", "b.dll" and "".
                Dim sAssembliesToReference() As String = cSharpEvalProvider.AssembliesToReference(HostApplication, HostFramework).Split(CChar(","))
                For Each sAssembly As String In sAssembliesToReference
                    ' Skips the empty entry left by the trailing comma.
                    If sAssembly <> String.Empty Then
                        ' Each non-empty entry is passed on exactly as written, whether it is a
                        ' full path or a bare file name.
                        Params.ReferencedAssemblies.Add(sAssembly)
                    End If
                Next
            End If

            ' Only the existence of this file is checked; its contents are not read. Without the
            ' file, output stays in memory, optimised and without debug information. With it, the
            ' assembly is written under TEMP with debug information. GenerateExecutable stays
            ' False in both branches, so the output is a library either way.
            If Not File.Exists(LogError.DisplayErrorsFileName) Then
                ' /t:library produces a DLL and /optimize+ turns on optimisation. The branch below
                ' sets no compiler options at all.
                Params.CompilerOptions = "/t:library /optimize+"
                Params.GenerateInMemory = True                       ' in memory assembly
                Params.IncludeDebugInformation = False            ' and no debug info
            Else
                ' In this branch CompilerOptions stays empty, so neither /t:library nor /optimize+
                ' is passed, and the compiled scripts are not optimised.
                Params.GenerateInMemory = False                       ' in disk assembly
                ' The second argument and KeepFiles both keep the files written while compiling in
                ' the TEMP folder after the call.
                Params.TempFiles = New TempFileCollection(Environment.GetEnvironmentVariable("TEMP"), True)
                Params.IncludeDebugInformation = True            ' and debug info
                Params.TempFiles.KeepFiles = True
            End If

            ' The Eval methods pass this object straight to CompileAssemblyFromSource, and nothing
            ' adjusts it afterwards.
            Return Params

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Creates a CompilerParameters object suitable to for
    ''' compiling C# code, set up with Gallanex specific options.
    ''' </summary>
    Shared Function GallanexParameters(ByVal HostFramework As Object) As System.CodeDom.Compiler.CompilerParameters
        Try
            Dim Params As New System.CodeDom.Compiler.CompilerParameters

            ' Same Nothing check as in the two-argument overload. Without a framework, this method
            ' adds no reference at all, not even mscorlib.dll.
            If HostFramework IsNot Nothing Then
                ' Uses the one-argument list, which looks for Act.UI in the 64-bit GAC.
                Dim sAssembliesToReference() As String = cSharpEvalProvider.AssembliesToReference(HostFramework).Split(CChar(","))
                For Each sAssembly As String In sAssembliesToReference
                    If sAssembly <> String.Empty Then
                        Params.ReferencedAssemblies.Add(sAssembly)
                    End If
                Next
            End If

            If Not File.Exists(LogError.DisplayErrorsFileName) Then
                Params.CompilerOptions = "/t:library /optimize+"
                Params.GenerateInMemory = True                       ' in memory assembly
                Params.IncludeDebugInformation = False            ' and no debug info
            Else
                ' As in the other overload, on-disk output goes under TEMP and the temporary files
                ' are kept. Debug information set on the line after next is undone further down.
                Params.GenerateInMemory = False                       ' in disk assembly
                Params.TempFiles = New TempFileCollection(Environment.GetEnvironmentVariable("TEMP"), True)
                Params.IncludeDebugInformation = True            ' and debug info
                Params.TempFiles.KeepFiles = True
            End If

            ' This runs after both branches, so this overload never produces debug information,
            ' even when the file exists. The on-disk output and kept temporary files still depend
            ' on the file.
            Params.IncludeDebugInformation = False

            Return Params

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
