' Produces Visual Basic source text that wraps a user's script so it compiles as one method with
' typed access to the current records of the host framework. HeaderCode emits imports, assembly
' attributes, the namespace, a DynamicClass holding one nested wrapper class per entity type, and
' the open head of DynamicMethod. The script text follows it, and FooterCode closes the function,
' the class and the namespace. Each wrapper builder asks the host framework for its live field
' descriptors and turns every field into a property. It uses StripInvalidCharacters and
' ToIdentifier for the name, UniqueName to number clashes, GetAsString for the type and
' ToLiteralText for the attribute text. Header and footer can each be replaced by a file in the
' Code Snippets folder under the startup path, and a marker file in My Documents makes the
' generated defaults be written out as example files.
Imports Gallanex.Common.Utilities
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Data
Imports System.Windows.Forms

''' <summary>
''' Every member is Shared and the class has no fields, so nothing is kept between calls. Each
''' property read or function call builds its text again from the host framework's current field
''' lists.
''' </summary>
Public Class DynamicLibraries


    ''' <summary>
    ''' Builds the opening of the generated script: imports, assembly attributes, Namespace
    ''' Gallanex.Common.DynamicCode, Class DynamicClass with the nested wrapper classes, and the head
    ''' of DynamicMethod. The function, the class and the namespace are all left open. The user's
    ''' script is placed after this text, and FooterCode has to close all three. A custom header and
    ''' a custom footer must therefore be changed as a pair.
    ''' </summary>
    Public Shared ReadOnly Property HeaderCode(ByVal HostFramework As Act.Framework.ActFramework, _
                                               ByVal Language As String) As String
        Get
            ' Only the exact value "VB" produces source. Any other Language value, Nothing
            ' included, makes the property return Nothing, so a caller that joins header, script
            ' and footer has to handle a Nothing result.
            If Language = "VB" Then
                Dim FilePath As String

                ' The override is looked up under the application's startup folder, not under the
                ' user's profile, so the same file is used by whoever runs the application from
                ' that folder.
                FilePath = Application.StartupPath & "\Plugins\Gallanex Computing\\Code Snippets\DynamicCode.Header.vb"
                ' When the file exists, its text is returned unchanged and none of the wrapper
                ' classes below are generated. The file alone then decides which imports, wrappers
                ' and DynamicMethod parameters the script gets.
                If IO.File.Exists(FilePath) Then
                    Try
                        ' The whole file is read in one call with StreamReader's default encoding
                        ' handling (UTF-8 unless a byte order mark says otherwise), and the text
                        ' is neither checked nor altered before it is returned.
                        Dim Str As IO.StreamReader = New IO.StreamReader(FilePath)
                        Dim [String] As String = Str.ReadToEnd
                        Str.Close()
                        Return [String]
                    Catch ex As Exception
                        ' A read failure goes back to the caller instead of falling back to the
                        ' generated header, so an unreadable override file stops any header from
                        ' being produced.
                        Throw (ex)
                    End Try
                Else
                    ' The default header, built only when no override file exists.
                    Dim ReturnValue As New System.Text.StringBuilder("")
                    ' These imports let the script and the generated wrappers use short names.
                    ' Microsoft.VisualBasic is what lets CallByName and CallType resolve in the
                    ' Opportunity wrapper's generated code.
                    ReturnValue.Append("Imports System" & vbNewLine)
                    ReturnValue.Append("Imports System.Xml" & vbNewLine)
                    ReturnValue.Append("Imports System.Data" & vbNewLine)
                    ReturnValue.Append("Imports System.Reflection" & vbNewLine)
                    ReturnValue.Append("Imports System.Runtime.InteropServices" & vbNewLine)
                    ReturnValue.Append("Imports System.Windows.Forms" & vbNewLine)
                    ReturnValue.Append("Imports Microsoft.VisualBasic" & vbNewLine)
                    ReturnValue.Append("Imports Gallanex.Common.Utilities" & vbNewLine)
                    ' These attributes describe the compiled script assembly. The "4.0.*" pattern
                    ' has the VB compiler fill in the build and revision numbers, so the assembly
                    ' version can differ from one compile to the next while the file version stays
                    ' fixed.
                    ReturnValue.Append("<Assembly: AssemblyVersion(""4.0.*"")>" & vbNewLine)
                    ReturnValue.Append("<Assembly: AssemblyFileVersion(""4.0.0.0"")>" & vbNewLine)
                    ReturnValue.Append("<Assembly: AssemblyTitle(""Gallanex.Common.DynamicData.V4"")>" & vbNewLine)
                    ReturnValue.Append("<Assembly: AssemblyDescription(""Dynamic Data Plugin for ACT!"")>" & vbNewLine)
                    ReturnValue.Append("<Assembly: AssemblyProduct(""Gallanex.Common.DynamicData plugin"")>" & vbNewLine)
                    ReturnValue.Append("<Assembly: AssemblyCopyright(""Gallanex Computing 2010"")>" & vbNewLine)
                    ' The namespace and DynamicClass opened here stay open. The nested wrapper
                    ' classes go inside DynamicClass, and the matching End Class and End Namespace
                    ' come from FooterCode.
                    ReturnValue.Append("Namespace Gallanex.Common.DynamicCode" & vbNewLine)
                    ReturnValue.Append(" Public Class DynamicClass" & vbNewLine)
                    ' Each builder returns a complete Class ... End Class block, so these five
                    ' appends become sibling classes inside DynamicClass. Each call reads the
                    ' field descriptors from HostFramework at this moment, so fields added to the
                    ' database later appear only after the header is built again.
                    ReturnValue.Append(Gallanex.Common.Data.DynamicLibraries.ActivityClassCode(HostFramework))
                    ReturnValue.Append(Gallanex.Common.Data.DynamicLibraries.ContactClassCode(HostFramework))
                    ReturnValue.Append(Gallanex.Common.Data.DynamicLibraries.CompanyClassCode(HostFramework))
                    ReturnValue.Append(Gallanex.Common.Data.DynamicLibraries.GroupClassCode(HostFramework))
                    ReturnValue.Append(Gallanex.Common.Data.DynamicLibraries.OpportunityClassCode(HostFramework))
                    ReturnValue.Append(vbNewLine)

                    ' The nine parameters give the script the application, the framework and the
                    ' current record of each kind; the form and the sub-entity are passed through
                    ' without a wrapper. The function is declared As Object, so the script becomes
                    ' its body and its Return value becomes the method's result.
                    ReturnValue.Append(" Public Shared Function DynamicMethod(ByVal ACTAPPLICATION As Act.UI.ActApplication, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal ACTDATABASE As Act.Framework.ActFramework, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal CurrentSubEntityForm As System.Windows.Forms.Form, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal CurrentSubEntity As Act.Framework.CustomEntities.CustomSubEntity, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal CurrentContact As Act.Framework.Contacts.Contact, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal CurrentCompany As Act.Framework.Companies.Company, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal CurrentGroup As Act.Framework.Groups.Group, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, _" & vbNewLine)
                    ReturnValue.Append("                              ByVal CurrentActivity As Act.Framework.Activities.Activity) As Object" & vbNewLine)
                    ' Each wrapper constructor only stores the framework and the record reference,
                    ' so a Nothing current record does not fail here. It fails only when the
                    ' script uses a member of that wrapper that reads the record. The types are
                    ' qualified with DynamicClass, which lets each local share its class's name.
                    ReturnValue.Append("            Dim Contact As DynamicClass.Contact = New DynamicClass.Contact(ACTDATABASE, CurrentContact)" & vbNewLine)
                    ReturnValue.Append("            Dim Company As DynamicClass.Company = New DynamicClass.Company(ACTDATABASE, CurrentCompany)" & vbNewLine)
                    ' The group local is Groupa, while its type is DynamicClass.GroupCurrent, the
                    ' class name GroupClassCode writes. Changing that class name needs this line
                    ' to change too.
                    ReturnValue.Append("            Dim Groupa As DynamicClass.GroupCurrent = New DynamicClass.GroupCurrent(ACTDATABASE, CurrentGroup)" & vbNewLine)
                    ReturnValue.Append("            Dim Opportunity As DynamicClass.Opportunity = New DynamicClass.Opportunity(ACTDATABASE, CurrentOpportunity)" & vbNewLine)
                    ReturnValue.Append("            Dim Activity As DynamicClass.Activity = New DynamicClass.Activity(ACTDATABASE, CurrentActivity)" & vbNewLine)
                    ReturnValue.Append(vbNewLine)

                    ' The marker file is only checked for existence, never read. When it exists,
                    ' the generated header is also written to an Example file beside the override
                    ' location. Its different file name means the example is never picked up as an
                    ' override on the next call.
                    If IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\DisplayErrors.txt") Then
                        Dim FileCreated As Boolean
                        Dim ExampleFilePath As String
                        ExampleFilePath = Application.StartupPath & "\Plugins\Gallanex Computing\\Code Snippets\Example.DynamicCode.Header.vb"
                        FileCreated = False
                        ' A failure to write the example file is swallowed, and the generated
                        ' header is still returned.
                        Try
                            ' This StreamWriter constructor creates or overwrites the file, so
                            ' each header build replaces the previous example.
                            Dim Str As IO.StreamWriter = New IO.StreamWriter(ExampleFilePath)
                            Str.Write(ReturnValue.ToString)
                            Str.Close()
                            FileCreated = True
                        Catch ex As Exception

                        End Try
                    End If

                    Return ReturnValue.ToString

                End If
            Else
                ' Languages other than "VB" get no header at all.
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirrors HeaderCode. For "VB" it returns the text of DynamicCode.Footer.vb when that file
    ''' exists, and otherwise text that closes DynamicMethod, DynamicClass and the namespace; any
    ''' other Language gives Nothing. Its three closing lines assume the generated header's nesting,
    ''' so an override header with a different nesting needs an override footer as well.
    ''' </summary>
    Public Shared ReadOnly Property FooterCode(ByVal HostFramework As Act.Framework.ActFramework, _
                                           ByVal Language As String) As String
        Get
            If Language = "VB" Then
                Dim FilePath As String
                ' Read from the same Code Snippets folder as the header override. The two files
                ' are checked separately, so either can exist without the other.
                FilePath = Application.StartupPath & "\Plugins\Gallanex Computing\\Code Snippets\DynamicCode.Footer.vb"
                If IO.File.Exists(FilePath) Then
                    Try
                        ' Read in full and returned unchanged, like the header override.
                        Dim Str As IO.StreamReader = New IO.StreamReader(FilePath)
                        Dim [String] As String = Str.ReadToEnd
                        Str.Close()
                        Return [String]
                    Catch ex As Exception
                        ' Read errors reach the caller; there is no fallback to the generated
                        ' footer.
                        Throw (ex)
                    End Try
                Else

                    Dim ReturnValue As New System.Text.StringBuilder("")
                    ' The leading line break puts End Function on its own line even when the
                    ' user's script does not end with a newline. Without it, the last script
                    ' statement and End Function would share a line.
                    ReturnValue.Append(vbNewLine)
                    ' These three lines close the blocks HeaderCode leaves open, in the reverse of
                    ' the order they were opened.
                    ReturnValue.Append("        End Function" & vbNewLine)
                    ReturnValue.Append("    End Class" & vbNewLine)
                    ReturnValue.Append("End Namespace" & vbNewLine)

                    ' Same marker file as in HeaderCode. When it is present, the default footer
                    ' goes to its own Example file, and write errors are ignored.
                    If IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\DisplayErrors.txt") Then
                        Dim FileCreated As Boolean
                        Dim ExampleFilePath As String
                        ExampleFilePath = Application.StartupPath & "\Plugins\Gallanex Computing\\Code Snippets\Example.DynamicCode.Footer.vb"
                        FileCreated = False
                        Try
                            Dim Str As IO.StreamWriter = New IO.StreamWriter(ExampleFilePath)
                            Str.Write(ReturnValue.ToString)
                            Str.Close()
                            FileCreated = True
                        Catch ex As Exception

                        End Try
                    End If

                    Return ReturnValue.ToString
                End If
            Else
                ' Languages other than "VB" get no footer.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps a field data type to the " As Type" clause placed after a generated property's "()" and
    ''' after its Set parameter name. The leading space is part of the result because callers
    ''' concatenate it directly: a writable Currency field "Revenue" gives "Property Revenue()  As
    ''' Decimal" and "Set(ByVal value  As Decimal)".
    ''' </summary>
    Public Shared Function GetAsString(ByVal FieldType As Act.Framework.Database.FieldDataType) As String
        Try
            ' Any data type not listed below keeps this default, so an unlisted field type becomes
            ' a String property. VB keywords ignore case, so the lower-case "as" compiles the same
            ' as "As".
            Dim ReturnValue As String = " as String"
            Select Case FieldType
                Case Act.Framework.Database.FieldDataType.Date
                    ReturnValue = " As DateTime"
                Case Act.Framework.Database.FieldDataType.Decimal
                    ReturnValue = " As Decimal"
                Case Act.Framework.Database.FieldDataType.StringFixed
                    ReturnValue = " As String"
                Case Act.Framework.Database.FieldDataType.Currency
                    ReturnValue = " As Decimal"
                Case Act.Framework.Database.FieldDataType.DateTime
                    ReturnValue = " As DateTime"
                Case Act.Framework.Database.FieldDataType.Time
                    ReturnValue = " As DateTime"
                ' Integer fields map to Decimal, while Word fields below map to Integer.
                Case Act.Framework.Database.FieldDataType.Integer
                    ReturnValue = " As Decimal"
                Case Act.Framework.Database.FieldDataType.Text
                    ReturnValue = " As String"
                Case Act.Framework.Database.FieldDataType.KeyLookup
                    ReturnValue = " As String"
                Case Act.Framework.Database.FieldDataType.Counter
                    ReturnValue = " As String"
                Case Act.Framework.Database.FieldDataType.KeyChild
                    ReturnValue = " As String"
                Case Act.Framework.Database.FieldDataType.Word
                    ReturnValue = " As Integer"
                Case Act.Framework.Database.FieldDataType.GlobalLookup
                    ReturnValue = " As String"
                ' Image and Blob fields are exposed as Object, so the script receives whatever the
                ' descriptor's GetValue returns for them.
                Case Act.Framework.Database.FieldDataType.Image
                    ReturnValue = " As Object"
                Case Act.Framework.Database.FieldDataType.Blob
                    ReturnValue = " As Object"
                Case Act.Framework.Database.FieldDataType.WordFixed
                    ReturnValue = " As String"
                ' BooleanCheckbox fields are typed String, while Bit fields are typed Boolean.
                Case Act.Framework.Database.FieldDataType.BooleanCheckbox
                    ReturnValue = " As String"
                Case Act.Framework.Database.FieldDataType.Bit
                    ReturnValue = " As Boolean"
            End Select

            Return ReturnValue
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Turns a field display name into text usable as a property name by replacing spaces,
    ''' punctuation, and the characters Path reports as invalid in file names and paths. With "" as
    ''' the replacement, the characters are simply removed: "E-mail Address" becomes "EmailAddress".
    ''' A Nothing replacement becomes vbNullChar. Letters, digits and underscore are kept. Two
    ''' display names that differ only in removed characters, such as "Phone #" and "Phone", give
    ''' the same text; the class builders then number the second one (UniqueName).
    ''' </summary>
    Public Shared Function StripInvalidCharacters(ByVal TextString As String, ByVal ReplacmentCharacter As String) As String
        If ReplacmentCharacter Is Nothing Then ReplacmentCharacter = Microsoft.VisualBasic.vbNullChar
        Dim Str As String = String.Empty
        ' TextString must not be Nothing: the first Replace is called on it directly and would
        ' raise a NullReferenceException.
        Str = TextString
        ' Each Replace works on the previous result, left to right. With the "" replacement the
        ' class builders pass, "Phone (Home)" loses the space and both parentheses and becomes
        ' "PhoneHome".
        Str = Str.Replace(" ", ReplacmentCharacter)
        Str = Str.Replace("/", ReplacmentCharacter)
        Str = Str.Replace("\", ReplacmentCharacter)
        Str = Str.Replace(":", ReplacmentCharacter)
        Str = Str.Replace("?", ReplacmentCharacter)
        Str = Str.Replace("'", ReplacmentCharacter)
        Str = Str.Replace(">", ReplacmentCharacter)
        Str = Str.Replace("<", ReplacmentCharacter)
        Str = Str.Replace("|", ReplacmentCharacter)
        Str = Str.Replace("~", ReplacmentCharacter)
        Str = Str.Replace("!", ReplacmentCharacter)
        Str = Str.Replace("@", ReplacmentCharacter)
        Str = Str.Replace("#", ReplacmentCharacter)
        Str = Str.Replace("$", ReplacmentCharacter)
        Str = Str.Replace("%", ReplacmentCharacter)
        Str = Str.Replace("^", ReplacmentCharacter)
        Str = Str.Replace("&", ReplacmentCharacter)
        Str = Str.Replace("*", ReplacmentCharacter)
        Str = Str.Replace("(", ReplacmentCharacter)
        Str = Str.Replace(")", ReplacmentCharacter)
        Str = Str.Replace("+", ReplacmentCharacter)
        Str = Str.Replace("-", ReplacmentCharacter)
        Str = Str.Replace("`", ReplacmentCharacter)
        Str = Str.Replace("=", ReplacmentCharacter)
        Str = Str.Replace(",", ReplacmentCharacter)
        Str = Str.Replace(".", ReplacmentCharacter)
        Str = Str.Replace("|", ReplacmentCharacter)
        ' Path.GetInvalidFileNameChars adds characters that the explicit list does not name, such
        ' as the double quote, the null character and other control characters, so none of them
        ' reach a generated identifier.
        For Each item As Char In System.IO.Path.GetInvalidFileNameChars
            Str = Str.Replace(CStr(item), ReplacmentCharacter)
        Next
        ' GetInvalidPathChars largely overlaps the previous set; running both loops means a
        ' character in either list is replaced.
        For Each item As Char In System.IO.Path.GetInvalidPathChars
            Str = Str.Replace(CStr(item), ReplacmentCharacter)
        Next
        Return Str
    End Function
    ''' <summary>
    ''' Finishes a property name after StripInvalidCharacters. Square brackets, braces and
    ''' semicolons survive that method and are removed here, and a leading digit gets an underscore
    ''' because a VB identifier cannot start with a digit: "2nd Phone" becomes "2ndPhone" and then
    ''' "_2ndPhone". Name must not be Nothing.
    ''' </summary>
    Private Shared Function ToIdentifier(ByVal Name As String) As String
        Dim Result As String = Name.Replace("[", "").Replace("]", "").Replace("{", "").Replace("}", "").Replace(";", "")
        ' The length check keeps Result(0) from being read when every character was removed and
        ' the name is empty.
        If Result.Length > 0 AndAlso Char.IsDigit(Result(0)) Then Result = "_" & Result
        Return Result
    End Function

    ''' <summary>
    ''' A property name not yet in UsedNames (VB names ignore case): a name taken by an earlier
    ''' field gets the first free number, "Phone" then "Phone2". The name is added to UsedNames.
    ''' </summary>
    Private Shared Function UniqueName(ByVal Name As String, ByVal UsedNames As System.Collections.Generic.List(Of String)) As String
        Dim Result As String = Name
        Dim Suffix As Integer = 1
        ' UsedNames holds upper-cased names, so the check ignores case the way VB does. With PHONE
        ' and PHONE2 already present, "phone" tries "phone2" and then returns "phone3". Suffix
        ' starts at 1 so that the first retry is 2; the plain name counts as the first.
        Do While UsedNames.Contains(Result.ToUpper)
            Suffix += 1
            Result = Name & Suffix.ToString
        Loop
        ' Storing the upper-cased form keeps later checks case-insensitive. Each builder passes
        ' one list for all fields of its class and starts a new list per class, so names repeated
        ' in different classes are not numbered.
        UsedNames.Add(Result.ToUpper)
        Return Result
    End Function

    ''' <summary>
    ''' The display name as text inside a generated string literal: each quote character the
    ''' compiler reads as a quote (straight or curly) is doubled and each line break becomes a
    ''' space, so the literal stays closed on its line.
    ''' </summary>
    Private Shared Function ToLiteralText(ByVal Text As String) As String
        ' ChrW(34) is the straight quote, and &H201C and &H201D are the curly ones. A doubled
        ' quote inside a literal reads back as one, so the display name Say "Hi" becomes Say
        ' ""Hi"".
        For Each Quote As Char In New Char() {ChrW(34), ChrW(&H201C), ChrW(&H201D)}
            Text = Text.Replace(Quote.ToString, Quote & Quote)
        Next
        ' CR, LF, NEL and the Unicode line and paragraph separators each end a VB source line.
        ' Each becomes one space, so a CR LF pair turns into two spaces.
        For Each LineBreak As Char In New Char() {ChrW(13), ChrW(10), ChrW(&H85), ChrW(&H2028), ChrW(&H2029)}
            Text = Text.Replace(LineBreak, " "c)
        Next
        Return Text
    End Function
#Region "Class Models"
    ''' <summary>
    ''' Writes the nested Opportunity wrapper: fixed members (constructor, Save, Update, GetValue,
    ''' SetValue, two descriptor lookups, record metadata, SetRecordManager) followed by one
    ''' property per opportunity field. Unlike the other wrappers, several members go through
    ''' CallByName, and SetValue picks its descriptor type by the host's version. Fields are listed
    ''' through MutableEntityManager.GetFieldDescriptors, and the descriptors are handled as Object,
    ''' so their members are resolved at run time.
    ''' </summary>
    Public Shared Function OpportunityClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim ReturnValue As New System.Text.StringBuilder("")
        ReturnValue.Append("Public Class Opportunity" & vbNewLine)
        ReturnValue.Append("    Private Opportunity As Act.Framework.Opportunities.Opportunity" & vbNewLine)
        ReturnValue.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    ' Required SDK constructor" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)" & vbNewLine)
        ReturnValue.Append("        MyBase.New()" & vbNewLine)
        ReturnValue.Append("        Me.Opportunity = Opportunity" & vbNewLine)
        ReturnValue.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ReturnValue.Append("    Public Sub Save()" & vbNewLine)
        ' CallByName calls Update by name at run time, with a one-element argument array holding
        ' Nothing, so the method is looked up on the opportunity's actual type when Save runs.
        ReturnValue.Append("        Dim myArgs(0) As Object" & vbNewLine)
        ReturnValue.Append("        myArgs(0) = Nothing" & vbNewLine)
        ReturnValue.Append("        CallByName(Me.Opportunity, ""Update"", CallType.Method, myArgs)" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ' Update repeats Save exactly, so the script can use either name.
        ReturnValue.Append("    Public Sub Update()" & vbNewLine)
        ReturnValue.Append("        Dim myArgs(0) As Object" & vbNewLine)
        ReturnValue.Append("        myArgs(0) = Nothing" & vbNewLine)
        ReturnValue.Append("        CallByName(Me.Opportunity, ""Update"", CallType.Method, myArgs)" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ' Each call searches the whole descriptor list for the column. When no column matches, the
        ' lookup returns Nothing, and calling GetValue on it raises a NullReferenceException
        ' inside the script.
        ReturnValue.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        ReturnValue.Append("        Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                    GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ReturnValue.Append("        Return OpportunityFieldDescriptor.GetValue(Me.Opportunity)" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)

        ReturnValue.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        ReturnValue.Append("    If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then" & vbNewLine)
        ReturnValue.Append("        Dim OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                  GetOpportunityFieldDescriptorByColumnNameMutable(Me.HostFramework, FieldName)" & vbNewLine)
        ReturnValue.Append("        OpportunityFieldDescriptor.SetValue(Me.Opportunity, Value)" & vbNewLine)
        ReturnValue.Append("    Else" & vbNewLine)
        ReturnValue.Append("        Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                  GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ReturnValue.Append("        OpportunityFieldDescriptor.SetValue(Me.Opportunity, Value)" & vbNewLine)
        ReturnValue.Append("    End If" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ' Compares column names after ToUpper, so the match ignores case. It returns the first
        ' match in descriptor order, or Nothing when none matches.
        ReturnValue.Append("    Private Function GetOpportunityFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor" & vbNewLine)
        ReturnValue.Append("        '------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        ' Check all other fields in the GetOpportunityFieldDescriptors" & vbNewLine)
        ReturnValue.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        ReturnValue.Append("        '----------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        For Each cField1 As Act.Framework.Opportunities.OpportunityFieldDescriptor In HostFramework.Opportunities.GetOpportunityFieldDescriptors()" & vbNewLine)
        ReturnValue.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        ReturnValue.Append("                Return cField1" & vbNewLine)
        ReturnValue.Append("                Exit For" & vbNewLine)
        ReturnValue.Append("            End If" & vbNewLine)
        ReturnValue.Append("        Next" & vbNewLine)
        ReturnValue.Append("        Return Nothing" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)
        ' The same search over GetFieldDescriptors, with each item typed Object so ColumnName is
        ' read late-bound. The object returned is what SetValue's newer branch uses as a
        ' MutableEntityFieldDescriptor.
        ReturnValue.Append("    Private Function GetOpportunityFieldDescriptorByColumnNameMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor" & vbNewLine)
        ReturnValue.Append("        '------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        ' Check all other fields in the GetOpportunityFieldDescriptors" & vbNewLine)
        ReturnValue.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        ReturnValue.Append("        '----------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        For Each cField1 As object In HostFramework.Opportunities.GetFieldDescriptors()" & vbNewLine)
        ReturnValue.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        ReturnValue.Append("                Return cField1" & vbNewLine)
        ReturnValue.Append("                Exit For" & vbNewLine)
        ReturnValue.Append("            End If" & vbNewLine)
        ReturnValue.Append("        Next" & vbNewLine)
        ReturnValue.Append("        Return Nothing" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)

        ' These fixed read-only members read the record's metadata straight from the wrapped
        ' opportunity, independent of the field descriptors.
        ReturnValue.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Opportunity.Created" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ' The ID is handed to the script in its string form.
        ReturnValue.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Opportunity.ID.ToString()" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ' IsNew is read by name through CallByName with CallType.Get, and the Object result is
        ' returned as the property's Boolean.
        ReturnValue.Append("                    Return CallByName(Me.Opportunity, ""IsNew"", CallType.Get)" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Opportunity.HasChanges" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Opportunity.LastEditor" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Opportunity.LastModified" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ' The user is passed as the single argument of a by-name call to SetRecordManager.
        ReturnValue.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        ReturnValue.Append("                 Dim myArgs(0) As Object" & vbNewLine)
        ReturnValue.Append("                 myArgs(0) = User" & vbNewLine)
        ReturnValue.Append("                 CallByName(Me.Opportunity, ""SetRecordManager"", CallType.Method, myArgs)" & vbNewLine)
        ReturnValue.Append("            End Sub" & vbNewLine)


        ' Any exception while listing or describing fields ends the loop silently. Properties
        ' already appended stay, and End Class is still added after the Try, so the header still
        ' gets a complete class, with fewer properties.
        Try
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            ' HostFramework.Opportunities is cast to MutableEntityManager to reach
            ' GetFieldDescriptors. If the cast fails, the catch leaves the class with only its
            ' fixed members.
            For Each FieldDescriptor As Object In CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors()
                ' The property name comes from the display name: "Est. Close Date" loses its
                ' spaces and dot and becomes "EstCloseDate". ToIdentifier then removes brackets
                ' and handles a leading digit.
                Dim strDisplayName As String = ToIdentifier(StripInvalidCharacters(FieldDescriptor.DisplayName, ""))
                ' A field whose derived name is OPPORTUNITY, in any case, gets no property and
                ' does not enter UsedNames.
                If strDisplayName.ToUpper <> "OPPORTUNITY" Then
                    strDisplayName = UniqueName(strDisplayName, UsedNames)
                    ' ACTFieldType is read late-bound from the Object descriptor and converted to
                    ' FieldDataType for the call.
                    Dim strFieldType As String = GetAsString(FieldDescriptor.ACTFieldType)
                    ' The attribute keeps the unmodified display name, escaped by ToLiteralText.
                    ' The trailing " _" continues the line, so the attribute applies to the
                    ' property written next. For the display name Phone #1 the line is
                    ' <System.ComponentModel.Description("DisplayName =Phone #1.")> _
                    ReturnValue.Append(" <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(CStr(FieldDescriptor.DisplayName)) & "."")> _" & vbNewLine)
                    ' IIf yields "ReadOnly" or "". A writable field therefore gives "Public
                    ' Property EstCloseDate()  As DateTime", and VB accepts the doubled spaces.
                    ReturnValue.Append("    Public " & IIf(FieldDescriptor.IsReadOnly, "ReadOnly", "") & " Property " & strDisplayName & "() " & strFieldType & vbNewLine)
                    ReturnValue.Append("        Get" & vbNewLine)
                    ' Getter and setter address the field by ColumnName, inserted into the literal
                    ' as it stands, not by the derived name. The property's name can therefore
                    ' change without changing which column it reads.
                    ReturnValue.Append("            Return GetValue(""" & FieldDescriptor.ColumnName & """)" & vbNewLine)
                    ReturnValue.Append("        End Get" & vbNewLine)
                    ' The Set block is written exactly when IsReadOnly is false, because a
                    ' ReadOnly property cannot have one. The ReadOnly keyword above and this check
                    ' read the same flag.
                    If Not FieldDescriptor.IsReadOnly Then
                        ' The setter's value has the property's type, so the script's assignment
                        ' is converted to it before SetValue receives it as Object.
                        ReturnValue.Append("        Set(ByVal value " & strFieldType & ")" & vbNewLine)
                        ReturnValue.Append("             Me.SetValue(""" & FieldDescriptor.ColumnName & """, value)" & vbNewLine)
                        ReturnValue.Append("        End Set" & vbNewLine)
                    End If

                    ReturnValue.Append("    End Property" & vbNewLine)
                End If
            Next
        Catch ex As Exception
        End Try

        ' Appended after the Try, so the class is closed even when field listing failed.
        ReturnValue.Append("End Class" & vbNewLine)
        Return ReturnValue.ToString()
    End Function

    ''' <summary>
    ''' Writes the nested GroupCurrent wrapper. It has the same kind of fixed members as the other
    ''' record wrappers, all calling the group directly, followed by one property per field from
    ''' GetGroupFieldDescriptors. SetValue here has no version branch.
    ''' </summary>
    Public Shared Function GroupClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim ReturnValue As New System.Text.StringBuilder("")
        ' HeaderCode constructs DynamicClass.GroupCurrent, so this class name and the one in the
        ' header must change together.
        ReturnValue.Append("Public Class GroupCurrent" & vbNewLine)
        ReturnValue.Append("    Private GroupCurrent As Act.Framework.Groups.Group" & vbNewLine)
        ReturnValue.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    ' Required SDK constructor" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal GroupCurrent As Act.Framework.Groups.Group)" & vbNewLine)
        ReturnValue.Append("        MyBase.New()" & vbNewLine)
        ReturnValue.Append("        Me.GroupCurrent = GroupCurrent" & vbNewLine)
        ReturnValue.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ReturnValue.Append("    Public Sub Save()" & vbNewLine)
        ' Save and Update both call the group's own Update.
        ReturnValue.Append("        Me.GroupCurrent.Update()" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ReturnValue.Append("    Public Sub Update()" & vbNewLine)
        ReturnValue.Append("        Me.GroupCurrent.Update()" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ' An unknown column name makes the lookup return Nothing, and the next call then raises a
        ' NullReferenceException in the script.
        ReturnValue.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        ReturnValue.Append("        Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                    GetGroupFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ReturnValue.Append("        Return GroupFieldDescriptor.GetValue(Me.GroupCurrent)" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)

        ReturnValue.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        ReturnValue.Append("        Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                  GetGroupFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ReturnValue.Append("        GroupFieldDescriptor.SetValue(Me.GroupCurrent, Value)" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ' Case-insensitive match on ColumnName; returns the first hit or Nothing.
        ReturnValue.Append("    Private Function GetGroupFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Groups.GroupFieldDescriptor" & vbNewLine)
        ReturnValue.Append("        '------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        ' Check all other fields in the GetGroupFieldDescriptors" & vbNewLine)
        ReturnValue.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        ReturnValue.Append("        '----------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        For Each cField1 As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors()" & vbNewLine)
        ReturnValue.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        ReturnValue.Append("                Return cField1" & vbNewLine)
        ReturnValue.Append("                Exit For" & vbNewLine)
        ReturnValue.Append("            End If" & vbNewLine)
        ReturnValue.Append("        Next" & vbNewLine)
        ReturnValue.Append("        Return Nothing" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return GroupCurrent.Created" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ReturnValue.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return GroupCurrent.ID.ToString()" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ' IsNew is read directly here, without CallByName.
        ReturnValue.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return GroupCurrent.IsNew" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return GroupCurrent.HasChanges" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return GroupCurrent.LastEditor" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return GroupCurrent.LastModified" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ReturnValue.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        ReturnValue.Append("                GroupCurrent.SetRecordManager(User)" & vbNewLine)
        ReturnValue.Append("            End Sub" & vbNewLine)


        ' Same pattern as the Opportunity builder: a failure keeps the properties already written,
        ' and the class is still closed below.
        Try

            Dim UsedNames As New System.Collections.Generic.List(Of String)
            ' The loop variable is typed GroupFieldDescriptor, so its members are bound when this
            ' file is compiled rather than at run time.
            For Each DBFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors()

                Dim strDisplayName As String = ToIdentifier(StripInvalidCharacters(DBFieldDescriptor.DisplayName, ""))
                ' Skipped when the derived name is GROUP, in any case; the class itself is named
                ' GroupCurrent. A skipped field does not enter UsedNames.
                If strDisplayName.ToUpper <> "GROUP" Then
                    strDisplayName = UniqueName(strDisplayName, UsedNames)
                    Dim strFieldType As String = GetAsString(DBFieldDescriptor.ACTFieldType)
                    ' The original display name is kept in the attribute, escaped so that quotes
                    ' and line breaks cannot end the literal.
                    ReturnValue.Append(" <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(CStr(DBFieldDescriptor.DisplayName)) & "."")> _" & vbNewLine)

                    ReturnValue.Append("    Public " & IIf(DBFieldDescriptor.IsReadOnly, "ReadOnly", "") & " Property " & strDisplayName & "() " & strFieldType & vbNewLine)

                    ReturnValue.Append("        Get" & vbNewLine)
                    ' The column name, not the derived property name, identifies the field at run
                    ' time.
                    ReturnValue.Append("            Return GetValue(""" & DBFieldDescriptor.ColumnName & """)" & vbNewLine)
                    ReturnValue.Append("        End Get" & vbNewLine)
                    ' No Set block for read-only fields, matching the ReadOnly keyword written
                    ' above.
                    If DBFieldDescriptor.IsReadOnly = False Then
                        ReturnValue.Append("        Set(ByVal value " & strFieldType & ")" & vbNewLine)
                        ReturnValue.Append("             Me.SetValue(""" & DBFieldDescriptor.ColumnName & """, value)" & vbNewLine)
                        ReturnValue.Append("        End Set" & vbNewLine)
                    End If
                    ReturnValue.Append("    End Property" & vbNewLine)
                End If
            Next
        Catch ex As Exception
        End Try

        ' Always appended, so the class is closed even after an exception.
        ReturnValue.Append("End Class" & vbNewLine)
        Return ReturnValue.ToString()
    End Function

    ''' <summary>
    ''' Writes the nested Company wrapper with direct calls to the company, the same fixed members
    ''' as the group wrapper and one property per field from GetCompanyFieldDescriptors.
    ''' </summary>
    Public Shared Function CompanyClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim ReturnValue As New System.Text.StringBuilder("")
        ReturnValue.Append("Public Class Company" & vbNewLine)
        ReturnValue.Append("    Private Company As Act.Framework.Companies.Company" & vbNewLine)
        ReturnValue.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    ' Required SDK constructor" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Company As Act.Framework.Companies.Company)" & vbNewLine)
        ReturnValue.Append("        MyBase.New()" & vbNewLine)
        ReturnValue.Append("        Me.Company = Company" & vbNewLine)
        ReturnValue.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ' Save and Update both call the company's Update.
        ReturnValue.Append("    Public Sub Save()" & vbNewLine)
        ReturnValue.Append("        Me.Company.Update()" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ReturnValue.Append("    Public Sub Update()" & vbNewLine)
        ReturnValue.Append("        Me.Company.Update()" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ReturnValue.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        ReturnValue.Append("        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                    GetCompanyFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ' When no column matches, the lookup returns Nothing and this call raises a
        ' NullReferenceException in the script.
        ReturnValue.Append("        Return CompanyFieldDescriptor.GetValue(Me.Company)" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)

        ReturnValue.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        ReturnValue.Append("        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                  GetCompanyFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ReturnValue.Append("        CompanyFieldDescriptor.SetValue(Me.Company, Value)" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ReturnValue.Append("    Private Function GetCompanyFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Companies.CompanyFieldDescriptor" & vbNewLine)
        ReturnValue.Append("        '------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        ' Check all other fields in the GetCompanyFieldDescriptors" & vbNewLine)
        ReturnValue.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        ReturnValue.Append("        '----------------------------------------------------------------" & vbNewLine)
        ' Case-insensitive ColumnName match; returns the first hit in descriptor order or Nothing.
        ReturnValue.Append("        For Each cField1 As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors()" & vbNewLine)
        ReturnValue.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        ReturnValue.Append("                Return cField1" & vbNewLine)
        ReturnValue.Append("                Exit For" & vbNewLine)
        ReturnValue.Append("            End If" & vbNewLine)
        ReturnValue.Append("        Next" & vbNewLine)
        ReturnValue.Append("        Return Nothing" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)

        ' Metadata members read the wrapped company directly, independent of the field list.
        ReturnValue.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Company.Created" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ReturnValue.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Company.ID.ToString()" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Company.IsNew" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Company.HasChanges" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Company.LastEditor" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Company.LastModified" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ReturnValue.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        ReturnValue.Append("                Company.SetRecordManager(User)" & vbNewLine)
        ReturnValue.Append("            End Sub" & vbNewLine)

        ' A failure while listing fields ends the loop silently; the class is still closed after
        ' the Try.
        Try

            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each FieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors()

                Dim strDisplayName As String = ToIdentifier(StripInvalidCharacters(FieldDescriptor.DisplayName, ""))
                ' A field whose derived name is COMPANY, in any case, gets no property and does
                ' not enter UsedNames.
                If strDisplayName.ToUpper <> "COMPANY" Then
                    strDisplayName = UniqueName(strDisplayName, UsedNames)
                    Dim strFieldType As String = GetAsString(FieldDescriptor.ACTFieldType)
                    ' Attribute text keeps the display name, escaped for the literal.
                    ReturnValue.Append(" <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(CStr(FieldDescriptor.DisplayName)) & "."")> _" & vbNewLine)
                    ReturnValue.Append("    Public " & IIf(FieldDescriptor.IsReadOnly, "ReadOnly", "") & " Property " & strDisplayName & "() " & strFieldType & vbNewLine)
                    ReturnValue.Append("        Get" & vbNewLine)
                    ' The getter reads by column name, which stays valid whatever the property is
                    ' called.
                    ReturnValue.Append("            Return GetValue(""" & FieldDescriptor.ColumnName & """)" & vbNewLine)
                    ReturnValue.Append("        End Get" & vbNewLine)
                    ' Setter only for writable fields, matching the ReadOnly keyword above.
                    If FieldDescriptor.IsReadOnly = False Then
                        ReturnValue.Append("        Set(ByVal value " & strFieldType & ")" & vbNewLine)
                        ReturnValue.Append("             Me.SetValue(""" & FieldDescriptor.ColumnName & """, value)" & vbNewLine)
                        ReturnValue.Append("        End Set" & vbNewLine)
                    End If

                    ReturnValue.Append("    End Property" & vbNewLine)
                End If
            Next
        Catch ex As Exception
        End Try

        ' Appended after the Try, so the class is closed even when listing failed.
        ReturnValue.Append("End Class" & vbNewLine)
        Return ReturnValue.ToString()
    End Function

    ''' <summary>
    ''' Writes the nested Contact wrapper: the common fixed members plus CompanyID, ContactType,
    ''' FullName and SetCompanyLink, then one property per field from GetContactFieldDescriptors.
    ''' </summary>
    Public Shared Function ContactClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim ReturnValue As New System.Text.StringBuilder("")
        ReturnValue.Append("Public Class Contact" & vbNewLine)
        ReturnValue.Append("    Private Contact As Act.Framework.Contacts.Contact" & vbNewLine)
        ReturnValue.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    ' Required SDK constructor" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Contact As Act.Framework.Contacts.Contact)" & vbNewLine)
        ReturnValue.Append("        MyBase.New()" & vbNewLine)
        ReturnValue.Append("        Me.Contact = Contact" & vbNewLine)
        ReturnValue.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ' Save and Update both call the contact's Update.
        ReturnValue.Append("    Public Sub Save()" & vbNewLine)
        ReturnValue.Append("        Me.Contact.Update()" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)
        ReturnValue.Append("    Public Sub Update()" & vbNewLine)
        ReturnValue.Append("        Me.Contact.Update()" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ReturnValue.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        ReturnValue.Append("        Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                    GetContactFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ' An unmatched column name leaves the descriptor Nothing, and this line then raises a
        ' NullReferenceException in the script.
        ReturnValue.Append("        Return ContactFieldDescriptor.GetValue(Me.Contact)" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)

        ReturnValue.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        ReturnValue.Append("        Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _" & vbNewLine)
        ReturnValue.Append("                  GetContactFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        ReturnValue.Append("        ContactFieldDescriptor.SetValue(Me.Contact, Value)" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ReturnValue.Append("    Private Function GetContactFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Contacts.ContactFieldDescriptor" & vbNewLine)
        ReturnValue.Append("        '------------------------------------------------------------" & vbNewLine)
        ReturnValue.Append("        ' Check all other fields in the GetContactFieldDescriptors" & vbNewLine)
        ReturnValue.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        ReturnValue.Append("        '----------------------------------------------------------------" & vbNewLine)
        ' Case-insensitive ColumnName match; returns the first hit or Nothing.
        ReturnValue.Append("        For Each cField1 As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()" & vbNewLine)
        ReturnValue.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        ReturnValue.Append("                Return cField1" & vbNewLine)
        ReturnValue.Append("                Exit For" & vbNewLine)
        ReturnValue.Append("            End If" & vbNewLine)
        ReturnValue.Append("        Next" & vbNewLine)
        ReturnValue.Append("        Return Nothing" & vbNewLine)
        ReturnValue.Append("    End Function" & vbNewLine)

        ' CompanyID is handed to the script in its string form.
        ReturnValue.Append("             Public ReadOnly Property CompanyID() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.CompanyID.ToString" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ' ContactType is returned as the text of its ToString.
        ReturnValue.Append("             Public ReadOnly Property ContactType() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.ContactType.ToString()" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.Created" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property FullName() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.FullName" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.ID.ToString()" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.IsNew" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.HasChanges" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.LastEditor" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)
        ReturnValue.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        ReturnValue.Append("                Get" & vbNewLine)
        ReturnValue.Append("                    Return Contact.LastModified" & vbNewLine)
        ReturnValue.Append("                End Get" & vbNewLine)
        ReturnValue.Append("            End Property" & vbNewLine)

        ReturnValue.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        ReturnValue.Append("                Contact.SetRecordManager(User)" & vbNewLine)
        ReturnValue.Append("            End Sub" & vbNewLine)
        ' Takes a framework Company object, not the DynamicClass.Company wrapper. The wrapper
        ' keeps its record in a private field, so the script cannot pass a wrapper's record
        ' through here.
        ReturnValue.Append("            Public Sub SetCompanyLink(ByVal Company As Act.Framework.Companies.Company)" & vbNewLine)
        ReturnValue.Append("                Contact.SetCompanyLink(Company)" & vbNewLine)
        ReturnValue.Append("            End Sub" & vbNewLine)

        ' Any exception ends field listing silently; properties already written stay, and End
        ' Class is still appended below.
        Try
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each FieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()
                Dim strDisplayName As String = ToIdentifier(StripInvalidCharacters(FieldDescriptor.DisplayName, ""))
                ' A field whose derived name is CONTACT, in any case, gets no property and does
                ' not enter UsedNames.
                If strDisplayName.ToUpper <> "CONTACT" Then
                    strDisplayName = UniqueName(strDisplayName, UsedNames)
                    Dim strFieldType As String = GetAsString(FieldDescriptor.ACTFieldType)
                    ' The original display name goes into the attribute, escaped so that quotes
                    ' and line breaks cannot end the literal.
                    ReturnValue.Append(" <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(CStr(FieldDescriptor.DisplayName)) & "."")> _" & vbNewLine)
                    ReturnValue.Append("    Public " & IIf(FieldDescriptor.IsReadOnly, "ReadOnly", "") & " Property " & strDisplayName & "() " & strFieldType & vbNewLine)
                    ReturnValue.Append("        Get" & vbNewLine)
                    ' Reads by column name, so the generated name does not affect which field is
                    ' read.
                    ReturnValue.Append("            Return GetValue(""" & FieldDescriptor.ColumnName & """)" & vbNewLine)
                    ReturnValue.Append("        End Get" & vbNewLine)
                    ' A Set block is written only for writable fields, matching the ReadOnly
                    ' keyword above.
                    If FieldDescriptor.IsReadOnly = False Then
                        ReturnValue.Append("        Set(ByVal value " & strFieldType & ")" & vbNewLine)
                        ReturnValue.Append("             Me.SetValue(""" & FieldDescriptor.ColumnName & """, value)" & vbNewLine)
                        ReturnValue.Append("        End Set" & vbNewLine)
                    End If

                    ReturnValue.Append("    End Property" & vbNewLine)
                End If
            Next
        Catch ex As Exception

        End Try
        ' Closes the class whether or not the field loop finished.
        ReturnValue.Append("End Class" & vbNewLine)
        Return ReturnValue.ToString()
    End Function

    ''' <summary>
    ''' Writes the nested Activity wrapper, which has only the constructor and two Create overloads.
    ''' It has no field properties, no GetValue, SetValue or Save, and no generated member reads the
    ''' stored Activity.
    ''' </summary>
    Public Shared Function ActivityClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim ReturnValue As New System.Text.StringBuilder("")
        ReturnValue.Append("Public Class Activity" & vbNewLine)
        ReturnValue.Append("    Private Activity As Act.Framework.Activities.Activity" & vbNewLine)
        ReturnValue.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    ' Required SDK constructor" & vbNewLine)
        ReturnValue.Append("    '---------------------------------" & vbNewLine)
        ReturnValue.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity)" & vbNewLine)
        ReturnValue.Append("        MyBase.New()" & vbNewLine)
        ReturnValue.Append("        Me.Activity = Activity" & vbNewLine)
        ReturnValue.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ReturnValue.Append("    Public Sub Create()" & vbNewLine)
        ' The parameterless overload passes the activity type name "Meeting".
        ReturnValue.Append("     me.Create(""Meeting"")" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ReturnValue.Append("    Public Sub Create(byval ActivityType as String)" & vbNewLine)
        ' Looks up the activity type by name, creates a new activity of that type and saves it at
        ' once with Update. The new activity is not stored, so Me.Activity still refers to the
        ' record given to the constructor, and the script cannot reach the created activity
        ' through this wrapper.
        ReturnValue.Append("        me.HostFramework.Activities.CreateActivity(Me.HostFramework.Activities.GetActivityType(ActivityType)).Update()" & vbNewLine)
        ReturnValue.Append("    End Sub" & vbNewLine)

        ' Closes the Activity wrapper. Unlike the field-based builders, this one has no Try
        ' because it reads no descriptors.
        ReturnValue.Append("End Class" & vbNewLine)
        Return ReturnValue.ToString()
    End Function


#End Region
End Class
