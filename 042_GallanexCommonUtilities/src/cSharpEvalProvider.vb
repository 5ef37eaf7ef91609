' Compiles a C# formula, given as text, into a generated class and runs it against the host's
' records, returning whatever the formula returns. Eval wraps the formula in an EvaluateIt method
' that first copies the host application, framework, form, record and entity manager into fields.
' It then appends GetValue and SetValue helpers that find fields by display name on the host's
' current contact, company, group or opportunity, on entities the formula passes in, or on the
' record. The source is compiled with settings built from the host objects, the assembly is cached
' under its full source text in a dictionary shared by every instance, and EvaluateIt is invoked
' by reflection on a new EvalRunTime object each run. AssembliesToReference lists the assembly
' files such source needs, and GallanexParameters turns that list into CompilerParameters with
' output options chosen by marker files, while CompilerErrors belongs to each instance and is
' filled only by test-mode compiles and failed compiles.
Imports System.Text
Imports System.IO
Imports System.Collections.Generic
Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Data

''' <summary>
''' One instance can evaluate any number of formulas. The host application and framework are fixed
''' when it is built, while the form, record, entity manager and test flag are passed again to each
''' Eval call.
''' </summary>
Public Class cSharpEvalProvider
    ''' <summary>
    ''' HostApplication and HostFramework are set only by the constructor. Eval hands both,
    ''' unchanged, to the compiler-settings builder on each compile and passes them as the first two
    ''' arguments of EvaluateIt on every run.
    ''' </summary>
    Dim HostApplication As Object
    Dim HostFramework As Object
    Dim EntityManager As Object
    ' ------------------------------------------------------------------------
    ' Properties : All Compiler Errors after a CSharpEvall
    ' ------------------------------------------------------------------------

    Property CompilerErrors() As CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
        Set(ByVal Value As CompilerErrorCollection)

            m_oCompilerErrors = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty collection. Eval replaces it only on a test-mode compile and on a compile
    ''' with errors, so after a successful normal run it still holds whatever an earlier call left
    ''' there, and a cache hit never touches it.
    ''' </summary>
    Private m_oCompilerErrors As New CompilerErrorCollection
    ' Compiled formula assemblies, keyed by their generated source, so each source compiles once.
    Private Shared m_oAssemblyCache As New Dictionary(Of String, Reflection.Assembly)

    ' ------------------------------------------------------------------------
    ' Method   : Constructor
    ' ------------------------------------------------------------------------
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Object)
        ' The constructor checks neither value; a problem with them first shows when Eval builds
        ' the compiler settings or invokes the formula.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

    End Sub
    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Evaluates a CSharp Expression and returns a value
    ''' </summary>
    ''' <remarks>
    ''' Form, object CustomSubEntity, object EntityManager
    ''' if test mode is true then just returns nothing
    ''' </remarks>
    '''-----------------------------------------------------------------------------
    Public Function Eval(ByVal cSharpCode As String, ByVal cForm As Form, ByVal CustomSubEntity As Object, ByVal EntityManager As Object, ByVal TestMode As Boolean) As Object
        ' The generated source is C#, whatever language the host is written in.
        Dim provider As CodeDomProvider = CodeDomProvider.CreateProvider("CSharp")
        Dim compilerparams As New CompilerParameters()
        compilerparams.CompilerOptions = "/t:library"
        compilerparams.GenerateInMemory = True
        compilerparams.IncludeDebugInformation = False

        Dim results As CompilerResults
        Dim assembly As Reflection.Assembly
        Dim evaluator As Object = Nothing
        Dim res As Object = Nothing

        ' Eval gives back either the formula's result or, in test mode, Nothing. Every failure,
        ' whether in building the source, compiling, creating the evaluator or running the
        ' formula, leaves through one of the two rethrowing handlers as an exception.
        Try
            ' The generated source is a single C# file: using directives, namespace dValuate with
            ' class EvalRunTime, its fields, the EvaluateIt method holding the formula, then the
            ' GetValue, SetValue and descriptor helpers, and finally the two closing braces. The
            ' whole text, not the formula alone, is later used as the cache key, so any change to
            ' the fixed parts below makes every formula compile afresh.
            Dim sb As New StringBuilder("")
            ' Each using directive is one generated line ahead of the formula, so adding or
            ' removing one moves the formula and changes the 32-line offset that the error report
            ' subtracts. Counted: 16 using lines, the namespace line, the class line, 6 fields,
            ' the one-line signature, try{ and 6 assignments make 32.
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
            sb.Append("using Act.Shared.Collections;" & vbCrLf)
            ' The namespace and class names here must match the name passed to CreateInstance in
            ' Eval.
            sb.Append("namespace dValuate {" & vbCrLf)
            ' EvalRunTime declares no constructor, so C# gives it the public parameterless one
            ' that CreateInstance calls. Adding a constructor that takes parameters would make
            ' CreateInstance throw MissingMethodException.
            sb.Append("class EvalRunTime {" & vbCrLf)
            ' These fields mirror the EvaluateIt parameters so the helper methods can reach the
            ' host objects without taking them as arguments.
            sb.Append("private Act.UI.ActApplication HostApplication;" & vbCrLf)
            sb.Append("private Act.Framework.ActFramework HostFramework;" & vbCrLf)
            sb.Append("private System.Windows.Forms.Form Form;" & vbCrLf)
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntity Record;" & vbCrLf)
            ' SubEntityItem is always set to the same object as Record; the Product branch of
            ' SetValue writes through it.
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntity SubEntityItem;" & vbCrLf)
            ' The type argument of this field is CustomSubEntity, whereas the manager parameter of
            ' the subEntity-taking GetValue and SetValue helpers below names
            ' CustomSubEntityGallanex.
            sb.Append("private Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager;" & vbCrLf)

            ' The signature parts carry no vbCrLf until the closing brace, so the whole signature
            ' is one generated line. The 32-line offset used for error reports depends on this.
            sb.Append("public object EvaluateIt( ")
            sb.Append("       Act.UI.ActApplication HostApplication, ")
            sb.Append("       Act.Framework.ActFramework HostFramework,  ")
            sb.Append("       System.Windows.Forms.Form Form,  ")
            sb.Append("       Act.Framework.CustomEntities.CustomSubEntity Record, ")
            sb.Append("       Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager ")
            sb.Append("       ) {" & vbCrLf)


            sb.Append("try{" & vbCrLf)
            ' These assignments run before the formula line, so any helper the formula calls sees
            ' this run's objects. A helper that dereferences a field passed as null, such as
            ' EntityManager in the record-only GetValue, throws a NullReferenceException.
            sb.Append("this.HostApplication = HostApplication;" & vbCrLf)
            sb.Append("this.HostFramework = HostFramework;" & vbCrLf)
            ' Inside EvaluateIt the parameter names shadow these fields, so the formula itself
            ' sees the parameters while the helpers read the fields; after these lines both refer
            ' to the same objects.
            sb.Append("this.Form = Form;" & vbCrLf)
            sb.Append("this.Record = Record;" & vbCrLf)
            sb.Append("this.SubEntityItem = Record;" & vbCrLf)
            sb.Append("this.EntityManager = EntityManager;" & vbCrLf)

            ' A single-line formula with no "return " in it, in any case, is turned into a return
            ' statement. For example, GetValue("Contact", "City") becomes return
            ' GetValue("Contact", "City");. The check is purely textual, so "return " anywhere in
            ' the text, with its trailing space, stops the wrapping. Any text containing a
            ' carriage return is left as written.
            If cSharpCode.ToUpper.Contains("RETURN ") = False And cSharpCode.Contains(vbCr) = False Then
                ' Several edge cases come out of this rewrite. Text broken only by line feeds has
                ' no carriage return and is still wrapped, so "a +", a line feed, then "b" becomes
                ' one return statement over two lines. An empty formula becomes "return ;", which
                ' C# rejects in a method returning object, so Eval throws a compile error. A null
                ' cSharpCode fails earlier, in the ToUpper call, with a NullReferenceException.
                cSharpCode = "return " & cSharpCode & ";"
            End If

            ' Code with no semicolon anywhere gets "; " appended. Code that already has one is
            ' left alone, so a multi-line formula must end its own statements.
            If cSharpCode.Contains(";") = False Then
                ' After the wrapping above, this step only changes text that already contained
                ' "return " or a carriage return; for example "return 5" becomes "return 5; ". A
                ' multi-line formula whose last statement lacks a semicolon, but which has one
                ' elsewhere, is left as written and fails to compile.
                cSharpCode = cSharpCode & "; "
            End If

            ' The formula goes inside the try block of EvaluateIt. It can use the fields above and
            ' every GetValue and SetValue helper declared below.
            sb.Append(cSharpCode & vbCrLf)


            sb.Append("}catch (Exception ex){" & vbCrLf)
            sb.Append("throw ex;" & vbCrLf)
            sb.Append("}" & vbCrLf)
            sb.Append("finally {" & vbCrLf)
            ' This runs whether the formula returns or throws. Record is saved on every run that
            ' passes a non-null record, and the record-only SetValue overloads rely on this save
            ' because they never call Update themselves.
            sb.Append("if (this.Record != null)" & vbCrLf)
            ' If Update throws, its exception replaces any exception the formula was throwing,
            ' because in C# an exception leaving a finally block supersedes the pending one.
            sb.Append("this.Record.Update();" & vbCrLf)
            sb.Append("}" & vbCrLf)
            ' This is reached only when the formula falls through without returning, and the
            ' caller then gets null. When the formula does return, this line is unreachable; that
            ' is the source of the "Unreachable code detected" text filtered out below.
            sb.Append("return null;" & vbCrLf)
            sb.Append("}" & vbCrLf)

            ' This reads a field of the host's current contact, company, group or opportunity by
            ' display name, ignoring case. The first matching descriptor wins. Table names are
            ' case-sensitive, and only these four are handled; any other name gives String.Empty.
            sb.Append("        private object GetValue(string tableName, string displayName) " & vbCrLf)
            sb.Append("        { " & vbCrLf)
            sb.Append("            try " & vbCrLf)
            sb.Append("            { " & vbCrLf)
            ' Product, which SetValue accepts, has no case here, so GetValue("Product", name)
            ' falls out of the switch and returns String.Empty without looking at any field.
            sb.Append("                switch (tableName) " & vbCrLf)
            sb.Append("                { " & vbCrLf)
            sb.Append("                    case ""Contact"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            ' Every call fetches the descriptor list from HostFramework again and scans it in
            ' order, comparing upper-cased names, so GetValue("Contact", "city") matches a
            ' descriptor displayed as City. A null displayName throws at this comparison as soon
            ' as the list has one descriptor.
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            ' The value comes from the contact the host shows as current when the formula runs,
            ' not from Record, so the same formula can give different results for the same record.
            sb.Append("                        object val = cField1.GetValue(this.HostApplication.ApplicationState.CurrentContact);" & vbCrLf)
            ' A matched field holding null comes back as String.Empty, so formulas get a non-null
            ' result from a matched field.
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                         { return String.Empty;  }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                            } " & vbCrLf)
            sb.Append("                        } " & vbCrLf)
            ' This break is reached only when no descriptor matched, since a match returns from
            ' inside the loop; control then falls to the String.Empty return after the switch.
            sb.Append("                        break; " & vbCrLf)
            sb.Append("                        " & vbCrLf)
            sb.Append("                    case ""Company"": " & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors()) " & vbCrLf)
            sb.Append("                        { " & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper()) " & vbCrLf)
            sb.Append("                            { " & vbCrLf)
            ' As with contacts, the read targets whichever company the host shows as current at
            ' the moment of evaluation.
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
            ' The group case follows the same pattern: the host's current group is read, and a
            ' missing match falls through to String.Empty.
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
            ' An unknown table or an unmatched display name also returns String.Empty, so a
            ' misspelt field name reads as an empty value rather than an error.
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("                        " & vbCrLf)
            ' The tableName argument is not read here. The company's type picks the overload and
            ' the company field list.
            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Companies.Company company)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' Unlike GetValue("Company", name), this reads the company passed in, so a formula can
            ' read fields of any company object it holds, not only the current one. The contact,
            ' group and opportunity overloads below work the same way for their types.
            sb.Append("                        object val = cField1.GetValue(company);" & vbCrLf)
            sb.Append("                        if (val == null)" & vbCrLf)
            sb.Append("                        { return String.Empty; }" & vbCrLf)
            sb.Append("                        else" & vbCrLf)
            sb.Append("                        { return val; }" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            ' A field holding null and a name that matches nothing both come back as String.Empty,
            ' so a formula cannot tell the two apart from the result.
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            ' The tableName argument is not read here. The contact's type picks the overload and
            ' the contact field list.
            sb.Append("private object GetValue(string tableName, string displayName, Act.Framework.Contacts.Contact contact)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' The compiler picks among these typed overloads by the static type of the third
            ' argument. An argument typed only as object matches none of them, so such a call
            ' fails to compile rather than choosing one at run time.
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
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            ' The tableName argument is not read here. The group's type picks the overload and the
            ' group field list.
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
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            ' This reads from Record using the entity manager's field list. It needs a non-null
            ' EntityManager and Record passed into EvaluateIt.
            sb.Append("        private object GetValue(string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' With one argument GetValue reads Record; with two strings it reads a host table. For
            ' example GetValue("Total") looks up Total among the entity manager's fields and reads
            ' it from Record, while GetValue("Contact", "City") reads the current contact.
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
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' This reads from any subEntity using the given manager's field list. It returns
            ' String.Empty for a null value or an unmatched name.
            sb.Append("                private object GetValue(string displayName, Act.Framework.CustomEntities.CustomSubEntity subEntity, Act.Framework.CustomEntities.CustomSubEntityManager<Gallanex.Common.Classes.CustomSubEntityGallanex> entityManager)" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    try" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' The field list comes from the manager the formula passes, not from the EntityManager
            ' field, so it can differ from the one Eval received. A null entityManager throws a
            ' NullReferenceException here before any name is compared.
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
            sb.Append("                        throw ex;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            ' The tableName argument is not read here. The opportunity's type picks the overload
            ' and the opportunity field list.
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
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            ' - Setter
            sb.Append("        private object SetValue(string tableName , string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' The case decides the target. Contact, Company, Group and Opportunity write to the
            ' host's current entity and save it at once, Product writes to Record through
            ' SubEntityItem, and any other name may hand the write to the record-only overload.
            ' For example, SetValue("Company", "Revenue", "1000") on a Currency field stores 1000m
            ' on the current company and saves it.
            sb.Append("                switch (tableName)" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            ' Table names are matched exactly and are case-sensitive here, unlike the default
            ' branch below. "contact" falls through to the custom-entity check.
            sb.Append("                    case ""Contact"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            ' The value is coerced to the field's type before it is written. Currency and Decimal
            ' become decimal, Number becomes Int32, YesNo becomes bool, Date and DateTime pass
            ' through unchanged, and every other type is stored as text.
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            ' With Convert, "12.5" becomes 12.5m for Currency, while "12.5" for Number throws
            ' FormatException. The double 12.5 for Number becomes 12 under banker's rounding, and
            ' a null value gives 0 or false. A null value for a text field reaches
            ' value.ToString() and throws. The same rules apply in every SetValue below.
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Currency:" & vbCrLf)
            ' Convert.ToDecimal parses a string with the current culture, so "12,5" gives 12.5m
            ' where the comma is the decimal separator and 125m where it is a group separator. A
            ' bool converts to 1m or 0m.
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Decimal:" & vbCrLf)
            sb.Append("                                        value = Convert.ToDecimal(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Number:" & vbCrLf)
            ' Values outside the Int32 range throw OverflowException; for example the long
            ' 3000000000 or the string "3000000000" cannot be stored in a Number field.
            sb.Append("                                        value = Convert.ToInt32(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.YesNo:" & vbCrLf)
            ' Convert.ToBoolean accepts the strings "True" and "false" in any case, and treats any
            ' nonzero number as true, but throws FormatException for strings such as "1" or "yes".
            sb.Append("                                        value = Convert.ToBoolean(value);" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            ' Date and DateTime values are not converted, so a date given as a string reaches the
            ' descriptor's SetValue as a string.
            sb.Append("                                    case Act.Framework.Database.FieldDataType.Date:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    case Act.Framework.Database.FieldDataType.DateTime:" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                    default:" & vbCrLf)
            ' ToString uses the value's own formatting, so a decimal 12.5m written to a text field
            ' becomes "12.5" or "12,5" depending on the current culture.
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' The write goes to the contact the host shows as current, not to Record and not to
            ' any contact object the formula holds.
            sb.Append("                                cField1.SetValue(this.HostApplication.ApplicationState.CurrentContact, value);" & vbCrLf)
            ' Contact, Company, Group and Opportunity writes are saved right away, so each
            ' SetValue call on these tables costs one save of the current entity.
            sb.Append("                                this.HostApplication.ApplicationState.CurrentContact.Update();" & vbCrLf)
            ' This break leaves the foreach after the first matching display name. The break after
            ' the loop ends the case, so a name matching several descriptors writes only the
            ' first.
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            ' Reached after a write or when nothing matched; both end the case the same way, and
            ' the method then returns String.Empty.
            sb.Append("                        break;" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' The Company, Group, Opportunity and Product branches repeat the Contact branch's
            ' coercion switch word for word, as do the six SetValue overloads further down, so a
            ' change to the conversion rules has to be made in each copy.
            sb.Append("                    case ""Company"":" & vbCrLf)
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies .GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' Company writes target the host's current company, which the next line saves straight
            ' away.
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
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                    case ""Product"":" & vbCrLf)
            ' The field list comes from the opportunity product manager, but the value is written
            ' to SubEntityItem, which is the same object as Record.
            sb.Append("                        foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Products.OpportunityProductManager.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                        {" & vbCrLf)
            sb.Append("                            if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' With a non-null Record, this path saves the same object twice: once here and again
            ' in EvaluateIt's finally block. With Record passed as null, a matched product field
            ' ends in a NullReferenceException at this Update call at the latest.
            sb.Append("                                cField1.SetValue(SubEntityItem, value);" & vbCrLf)
            sb.Append("                                this.SubEntityItem.Update();" & vbCrLf)
            sb.Append("                                break;" & vbCrLf)
            sb.Append("                            }" & vbCrLf)
            sb.Append("                        }" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            ' Any other table name is compared, ignoring case, with the managed entity's name, and
            ' a match writes to Record. This path needs a non-null EntityManager. A name matching
            ' nothing writes nothing and reports nothing.
            sb.Append("                 default:" & vbCrLf)
            ' For example, if the managed entity's name is Invoice, SetValue("INVOICE", "Total",
            ' 5) matches here and writes Total on Record through the two-argument overload.
            sb.Append("                    if (tableName.ToUpper() == this.EntityManager.ManagedEntity.Name.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                       this.SetValue(displayName, value);" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                    break;" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' String.Empty is returned whether or not a field was found or written, so the result
            ' cannot tell a formula that the name was wrong.
            sb.Append("                return String.Empty;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            ' The subEntity is not saved here; the caller must call Update on it. True is returned
            ' even when no field matches.
            sb.Append("                    private object SetValue(string displayName, object value, Act.Framework.CustomEntities.CustomSubEntity subEntity, Act.Framework.CustomEntities.CustomSubEntityManager<Gallanex.Common.Classes.CustomSubEntityGallanex> entityManager)" & vbCrLf)
            sb.Append("                            {" & vbCrLf)
            sb.Append("                                try" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            ' A null entityManager throws a NullReferenceException here, before any field is
            ' looked at.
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
            sb.Append("                                                default:" & vbCrLf)
            sb.Append("                                                    value = value.ToString();" & vbCrLf)
            sb.Append("                                                    break;" & vbCrLf)
            sb.Append("                                            }" & vbCrLf)
            ' Only the first descriptor with a matching display name is written; the break leaves
            ' the loop, so later descriptors sharing that name are never reached.
            sb.Append("                                            cField1.SetValue(subEntity, value);" & vbCrLf)
            sb.Append("                                            break;" & vbCrLf)
            sb.Append("                                        }" & vbCrLf)
            sb.Append("                                    }" & vbCrLf)
            sb.Append("                                    return true;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                                catch (Exception ex)" & vbCrLf)
            sb.Append("                                {" & vbCrLf)
            sb.Append("                                    throw ex;" & vbCrLf)
            sb.Append("                                }" & vbCrLf)
            sb.Append("                            }" & vbCrLf)

            ' - Setter
            sb.Append("  private object SetValue(string displayName, object value)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' For example, SetValue("Total", "7") on a Number field finds Total in the manager's
            ' list, converts "7" to the Int32 7 and sets it on Record, which is saved later rather
            ' than here.
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            sb.Append("                        cField1.SetValue(this.Record, value);" & vbCrLf)
            sb.Append("                        break;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            ' As in the subEntity overload, true comes back whether or not a field matched, so the
            ' result cannot confirm that anything was written.
            sb.Append("                return true;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)
            sb.Append("" & vbCrLf)
            ' Contact Update
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Contacts.Contact contact)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Contacts.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                                    default:" & vbCrLf)
            sb.Append("                                        value = value.ToString();" & vbCrLf)
            sb.Append("                                        break;" & vbCrLf)
            sb.Append("                                 }" & vbCrLf)
            ' Unlike SetValue("Contact", name, value), which always targets the host's current
            ' contact, this writes to whichever contact the formula passes.
            sb.Append("                            cField1.SetValue(contact, value);" & vbCrLf)
            sb.Append("                          break;" & vbCrLf)
            sb.Append("                      }" & vbCrLf)
            sb.Append("                  }" & vbCrLf)
            sb.Append("                  return true;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("              catch (Exception ex)" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  throw ex;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            ' Company  Update
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Companies.Company company)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Companies.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                  throw ex;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            ' Group   Update
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Groups.Group group)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Groups.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                  throw ex;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            ' opportunity Update
            sb.Append("     private object SetValue(string displayName, object value, Act.Framework.Opportunities.Opportunity opportunity)" & vbCrLf)
            sb.Append("          {" & vbCrLf)
            sb.Append("              try" & vbCrLf)
            sb.Append("              {" & vbCrLf)
            sb.Append("                  foreach (Act.Framework.ComponentModel.DBFieldDescriptor cField1 in HostFramework.Opportunities.GetFieldDescriptors())" & vbCrLf)
            sb.Append("                  {" & vbCrLf)
            sb.Append("                      if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                      {" & vbCrLf)
            sb.Append("                 " & vbTab & "      switch (cField1.ACTFieldType)" & vbCrLf)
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
            sb.Append("                  throw ex;" & vbCrLf)
            sb.Append("              }" & vbCrLf)
            sb.Append("          }" & vbCrLf)
            ' This returns null when no field of the managed entity has the display name, ignoring
            ' case.
            sb.Append("        private Act.Framework.CustomEntities.CustomEntityFieldDescriptor GetFieldDescriptorByDisplayName(string displayName)" & vbCrLf)
            sb.Append("        {" & vbCrLf)
            sb.Append("            try" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            ' This needs a non-null EntityManager field; the scan uses the same upper-cased
            ' comparison as the GetValue and SetValue helpers.
            sb.Append("                foreach (Act.Framework.CustomEntities.CustomEntityFieldDescriptor cField1 in this.EntityManager.GetCustomEntityFieldDescriptors())" & vbCrLf)
            sb.Append("                {" & vbCrLf)
            sb.Append("                    if (displayName.ToUpper() == cField1.DisplayName.ToUpper())" & vbCrLf)
            sb.Append("                    {" & vbCrLf)
            ' The first descriptor in list order wins, so later descriptors with the same display
            ' name are never returned.
            sb.Append("                        return cField1;" & vbCrLf)
            sb.Append("                    }" & vbCrLf)
            sb.Append("                }" & vbCrLf)
            ' A formula that uses the result without a null check gets a NullReferenceException
            ' for an unknown name.
            sb.Append("                return null;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("            catch (Exception ex)" & vbCrLf)
            sb.Append("            {" & vbCrLf)
            sb.Append("                throw ex;" & vbCrLf)
            sb.Append("            }" & vbCrLf)
            sb.Append("        }" & vbCrLf)

            ' These two braces close EvalRunTime and the dValuate namespace; any new helper has to
            ' be appended before them.
            sb.Append("}" & vbCrLf)
            sb.Append("}" & vbCrLf) '  // Close of namespace

            Try

                ' The referenced assemblies and output options come from GallanexParameters on
                ' cVBEvalProvider. The using directives at the top of the source compile only if
                ' those references include the matching assemblies.
                Dim cSource As String = sb.ToString()
                ' Starting from Nothing means a test-mode call, which skips the cache lookup,
                ' always goes on to compile.
                assembly = Nothing
                If TestMode = False Then
                    ' The lock covers only the lookup and the store below, not the compile, so two
                    ' calls with the same new source can both compile. The later store then
                    ' replaces the earlier entry, and each of those calls runs the assembly it
                    ' compiled itself.
                    SyncLock m_oAssemblyCache
                        m_oAssemblyCache.TryGetValue(cSource, assembly)
                    End SyncLock
                End If
                ' The block from here to the End If after the cache store runs only when no
                ' assembly was found; a cache hit goes straight to CreateInstance and leaves
                ' CompilerErrors untouched.
                If assembly Is Nothing Then
                ' The compiler settings are rebuilt from this instance's host objects on each
                ' compile, but they are not part of the cache key, so an assembly compiled by one
                ' instance is reused by any other instance that produces the same source text.
                results = provider.CompileAssemblyFromSource(cVBEvalProvider.GallanexParameters(HostApplication, HostFramework), cSource)
                ' Test mode compiles only. The formula never runs, so no field is written and the
                ' finally block's Record.Update never happens. CompilerErrors is replaced even
                ' when it is empty.
                If TestMode = True Then
                    Me.CompilerErrors = results.Errors
                    ' Nothing is added to the cache in test mode, so a formula that passes a test
                    ' still compiles again on its first normal run.
                    Return Nothing
                End If

                ' The Errors collection holds warnings as well as errors. Only a real error takes
                ' this branch and throws instead of running the formula.
                If results.Errors.HasErrors Then
                    Me.CompilerErrors = results.Errors
                    Dim ErrorString As String = ""
                    Dim ErrorCount As Integer = 0
                    ' The loop walks warnings as well as errors, since it does not check
                    ' IsWarning, so warnings other than the two filtered texts are listed
                    ' alongside the errors in the message.
                    For Each cError As CompilerError In results.Errors
                        ' The unreachable-code warning caused by the trailing "return null;" and
                        ' the runtime-policy notice are left out of the message text.
                        If cError.ErrorText = "Unreachable code detected" Then
                        ElseIf cError.ErrorText.Contains("you may need to supply runtime policy") Then
                        Else
                            ErrorString &= "Line: " & (cError.Line - 32).ToString() & vbCr & cError.ErrorText.Replace("dValuate.EvalRunTime.", "") & vbCr & vbCr
                        End If
                        ' Skipped entries still count toward the limit of ten, so fewer than ten
                        ' lines may be listed when the limit note is added.
                        ErrorCount = ErrorCount + 1
                        If ErrorCount = 10 Then
                            ' For example, with 14 entries of which two filtered warnings fall
                            ' among the first ten, the message lists 8 entries followed by this
                            ' note, and the last 4 entries are not looked at.
                            ErrorString &= " ERR: error count exceeded 10" & vbCr & vbCr
                            Exit For
                        End If
                    Next
                    ' The message carries at most ten entries. The full collection stays in
                    ' CompilerErrors.
                    Throw New Exception("Compile Errors: " & vbCr & vbCr & ErrorString)
                End If


                ' Compiles that produced only warnings also reach this point, so their assembly is
                ' cached and their formula runs.
                assembly = results.CompiledAssembly
                SyncLock m_oAssemblyCache
                    ' Entries are never removed, so the cache holds one assembly for each distinct
                    ' source for the life of the application domain. Formulas that differ only in
                    ' spacing get separate entries, because the key is the full text.
                    m_oAssemblyCache(cSource) = assembly
                End SyncLock
                End If
                ' The type name must match the namespace and class written at the top of the
                ' generated source. If either side changes alone, CreateInstance returns Nothing
                ' and the next line throws.
                evaluator = assembly.CreateInstance("dValuate.EvalRunTime")

                ' Each Eval run creates a fresh EvalRunTime, so the fields set inside EvaluateIt
                ' never carry over from one formula run to the next, even when the assembly came
                ' from the cache.
                Dim dinst As Type = evaluator.GetType
                ' The method name must match the generated "public object EvaluateIt" declaration.
                Dim minst As Reflection.MethodInfo = dinst.GetMethod("EvaluateIt")
                ' The argument order must match the EvaluateIt parameters: application, framework,
                ' form, record, entity manager. Each argument must be Nothing or of the declared
                ' Act type, or Invoke throws ArgumentException. An exception thrown by the formula
                ' itself reaches the caller wrapped in a TargetInvocationException.
                res = minst.Invoke(evaluator,
              New Object() {HostApplication, HostFramework, cForm, CustomSubEntity, EntityManager})

                ' This is the formula's return value, boxed, or Nothing when the formula returned
                ' nothing.
                Return res
            Catch ex As Exception
                Throw (ex)
            End Try
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Return an quick comma sep list of dlls to reference.
    ''' </summary>
    ''' <param name="HostApplication"></param>
    ''' <param name="HostFramework"></param>
    ''' <returns></returns>
    Public Shared Function AssembliesToReference(ByVal HostApplication As Object, ByVal HostFramework As Object) As String
        ' This returns file names joined by commas, with a trailing comma. GallanexParameters
        ' splits on commas and drops empty entries, so no path may contain a comma.
        Try
            Dim referenceFiles As String = String.Empty
            ' These bare file names carry no folder, while the host and plugin entries added below
            ' are full paths taken from loaded assemblies or from the plugin folder.
            referenceFiles += "mscorlib.dll,"
            referenceFiles += "system.dll,"
            referenceFiles += "system.xml.dll,"
            referenceFiles += "system.data.dll,"
            referenceFiles += "system.drawing.dll,"
            referenceFiles += "System.Windows.Forms.dll,"
            referenceFiles += "Microsoft.VisualBasic.dll,"
            ' HostFramework must not be Nothing, or GetType throws. GallanexParameters checks this
            ' before calling.
            referenceFiles += HostFramework.GetType().Assembly.Location & ","
            ' HostApplication is optional. Without it the Act UI assemblies are not referenced,
            ' and the generated fields of type Act.UI.ActApplication will not compile.
            If HostApplication IsNot Nothing Then
                referenceFiles += HostApplication.GetType().Assembly.Location & ","
                ' Sibling Act assemblies are found by name substitution in the UI assembly's full
                ' path. For example, ...\Act.UI.dll becomes ...\Act.UI.Core.dll. Replace changes
                ' every "Act.UI" in the path, folder names included. Each sibling is added only if
                ' the file exists.
                If File.Exists(HostApplication.GetType().Assembly.Location.Replace("Act.UI", "Act.UI.Core")) Then referenceFiles += HostApplication.GetType().Assembly.Location.Replace("Act.UI", "Act.UI.Core") & ","
                If File.Exists(HostApplication.GetType().Assembly.Location.Replace("Act.UI", "Act.Shared.Collections")) Then referenceFiles += HostApplication.GetType().Assembly.Location.Replace("Act.UI", "Act.Shared.Collections") & ","
            End If

            ' Plugin assemblies are looked up under Plugins below the path Computer.JustPath gives
            ' for the entry assembly. When that folder is missing, the path itself is used.
            Dim cPluginPath As String = Computer.JustPath(Assembly.GetEntryAssembly.Location) & "\Plugins\"
            ' This needs a managed entry assembly: GetEntryAssembly gives Nothing otherwise, and
            ' the Location read above then throws. The fallback folder is used without checking
            ' the files in it; the optional ones below are still tested one by one.
            If Not Directory.Exists(cPluginPath) Then
                cPluginPath = Computer.JustPath(Assembly.GetEntryAssembly.Location) & "\"
            End If

            ' Unlike the optional files below, this reference is added without a File.Exists
            ' check.
            referenceFiles += cPluginPath & "Gallanex.Common.Utilities.v10.dll,"

            'Desktop extra convenience methods - need to have hard coded Filenames like this
            Dim cGallanexToolkit As String = cPluginPath & "Gallanex.Common.Toolkit.v10.dll"
            Dim cGallanexToolkitLite As String = cPluginPath & "Gallanex.Common.Toolkit.Lite.v10.dll"
            Dim cGallanexToolkitVisual As String = cPluginPath & "Gallanex.Common.Toolkit.Visual.v10.dll"
            Dim cGallanexToolkitRunTime As String = cPluginPath & "Gallanex.Common.Toolkit.RunTime.v10.dll"
            ' At most one toolkit file is referenced: the first one found in the order full, Lite,
            ' Visual, RunTime.
            If File.Exists(cGallanexToolkit) Then
                ' For example, with both the Lite and RunTime files present and the full toolkit
                ' absent, only the Lite file is referenced.
                referenceFiles += cGallanexToolkit & ","
            ElseIf File.Exists(cGallanexToolkitLite) Then
                referenceFiles += cGallanexToolkitLite & ","
            ElseIf File.Exists(cGallanexToolkitVisual) Then
                referenceFiles += cGallanexToolkitVisual & ","
            ElseIf File.Exists(cGallanexToolkitRunTime) Then
                referenceFiles += cGallanexToolkitRunTime & ","
            End If

            ' The remaining plugin assemblies are optional. One that is missing is left out
            ' without notice, and then the matching using line in the generated source fails to
            ' compile.
            Dim cGallanexClasses As String = cPluginPath & "Gallanex.Common.Classes.v10.dll"
            If File.Exists(cGallanexClasses) Then referenceFiles += cGallanexClasses & ","

            Dim cGallanexData As String = cPluginPath & "Gallanex.Common.Data.v10.dll"
            If File.Exists(cGallanexData) Then referenceFiles += cGallanexData & ","

            Dim cGallanexViews As String = cPluginPath & "Gallanex.Common.Views.v10.dll"
            If File.Exists(cGallanexViews) Then referenceFiles += cGallanexViews & ","

            Dim cGallanexUtilities As String = cPluginPath & "Gallanex.Common.Utilities.v10.dll"
            If File.Exists(cGallanexUtilities) Then referenceFiles += cGallanexUtilities & ","

            Dim cGallanexDocEngine As String = cPluginPath & "Gallanex.Common.DocEngine.v10.dll"
            If File.Exists(cGallanexDocEngine) Then referenceFiles += cGallanexDocEngine & ","

            Return referenceFiles

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This builds the compiler settings used for formulas. It references every assembly from
    ''' AssembliesToReference and chooses in-memory or on-disk output depending on marker files.
    ''' </summary>
    Public Shared Function GallanexParameters(ByVal HostApplication As Object, ByVal HostFramework As Object, ByVal SubEntityForm As Form, ByVal CustomSubEntity As Object) As CompilerParameters
        Try

            ' A new CompilerParameters leaves GenerateExecutable at its default of false, so the
            ' output is a library on both branches below, including the one that sets no
            ' /t:library option.
            Dim oCompilerParams As New CompilerParameters()
            ' With HostFramework Nothing, no assemblies are referenced at all, and the generated
            ' source, which names Act types, cannot compile.
            If HostFramework IsNot Nothing Then
                ' Each call rebuilds the list, so the File.Exists checks run again and a plugin
                ' file that appears while the host runs is picked up by the next settings built.
                For Each cFile As String In AssembliesToReference(HostApplication, HostFramework).Split(","c)
                    ' Empty entries, including the one after the trailing comma, are skipped.
                    If cFile <> String.Empty Then oCompilerParams.ReferencedAssemblies.Add(cFile)
                Next
            End If

            ' for debugging
            If System.IO.File.Exists(LogError.DisplayErrorsFileName) = False Then
                ' This is the normal path, taken when the error-display file is absent: the
                ' assembly exists only in memory and no compiler files are kept.
                oCompilerParams.CompilerOptions = "/t:library"
                oCompilerParams.GenerateInMemory = True
                oCompilerParams.IncludeDebugInformation = False
            Else
                ' When the error-display file exists, the assembly and its source are written to
                ' TEMP and kept, with debug information, so a failing formula can be inspected.
                oCompilerParams.GenerateInMemory = False
                ' Nothing here removes those kept files, so they accumulate in TEMP with each
                ' compile made in this mode.
                oCompilerParams.TempFiles = New TempFileCollection(System.Environment.GetEnvironmentVariable("TEMP"), True)
                oCompilerParams.IncludeDebugInformation = True
                oCompilerParams.TempFiles.KeepFiles = True
            End If
            ' for debugging
            If System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\DisplayErrors.txt") Then
                ' This check runs after the one above and decides IncludeDebugInformation in every
                ' case. When the two marker files disagree, this one wins, so the debug setting
                ' made in the TEMP branch is turned off again if only the first file exists.
                oCompilerParams.IncludeDebugInformation = True
            Else
                oCompilerParams.IncludeDebugInformation = False
            End If


            Return oCompilerParams

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


End Class
