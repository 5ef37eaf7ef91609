' Builds VB source text for a class that is compiled at run time and wraps Act.Framework records,
' with one nested wrapper class per entity type and a typed property for each database field.
' HeaderCode emits imports, assembly attributes, the opening of the namespace and DynamicClass,
' the nested classes and the signature of a shared DynamicMethod, and it leaves those blocks open;
' FooterCode supplies the matching closing lines, so text placed between the two becomes the
' method body. Each *ClassCode builder reads the live field descriptors from the framework. It
' turns each field's display name into a unique identifier through StripInvalidCharacters,
' ToIdentifier and UniqueName, and picks the property type with GetAsString. Generated getters and
' setters go through GetValue and SetValue helpers keyed by column name. A snippet file in the
' plugin's Code Snippets folder can replace the header or the footer as a whole, and only the VB
' language is handled.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Components
Imports Act.Framework.Controls


''' <summary>
''' Holds only shared members and keeps no state between calls; the list of property names already
''' used by a generated class lives in a local list inside each *ClassCode call.
''' </summary>
Public Class DynamicLibraries
    ''' <summary>
    ''' Contains the Header for the Dynamic Code
    ''' </summary>
    Public Shared ReadOnly Property HeaderCode(ByVal HostFramework As Act.Framework.ActFramework, ByVal Language As String) As String
        Get
            ' Any language text other than "VB" skips all the work below and returns Nothing.
            If Language = "VB" Then
                ' Find Resource and read it in.
                Dim Filename As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\DynamicCode.Header.vb"
                ' A snippet file at this fixed path under the application's startup folder
                ' replaces the whole generated header. When it exists, its text is returned as it
                ' is and none of the entity builders run, so HostFramework is not read at all.
                If System.IO.File.Exists(Filename) Then
                    Try
                        ' The whole file is read in one call and the reader is closed before the
                        ' text is returned.
                        Dim objStreamReader As New System.IO.StreamReader(Filename)
                        Dim contents As String = objStreamReader.ReadToEnd()
                        objStreamReader.Close()
                        Return contents
                    Catch ex As Exception
                        ' A failure to read an existing override file reaches the caller; there is
                        ' no fallback to the generated header in that case.
                        Throw ex
                    End Try
                Else
                    ' Without an override the header is assembled in a fixed order: imports,
                    ' assembly attributes, the namespace and DynamicClass opening, the nested
                    ' entity classes, then the DynamicMethod signature and its locals.
                    Dim myCodeString As New System.Text.StringBuilder("")
                    myCodeString.Append("Imports System" & System.Environment.NewLine)
                    myCodeString.Append("Imports System.Xml" & System.Environment.NewLine)
                    myCodeString.Append("Imports System.Data" & System.Environment.NewLine)
                    myCodeString.Append("Imports System.Reflection" & System.Environment.NewLine)
                    myCodeString.Append("Imports System.Runtime.InteropServices" & System.Environment.NewLine)
                    myCodeString.Append("Imports System.Windows.Forms" & System.Environment.NewLine)
                    ' The Microsoft.VisualBasic import lets the generated Opportunity class use
                    ' CallByName and CallType without qualification, and it also serves any body
                    ' code inserted later.
                    myCodeString.Append("Imports Microsoft.VisualBasic" & System.Environment.NewLine)
                    myCodeString.Append("Imports Gallanex.Common.Utilities" & System.Environment.NewLine)
                    ' These assembly-level attributes have to sit after the Imports lines and
                    ' before the Namespace line, because VB accepts assembly attributes only ahead
                    ' of any namespace or type declaration in a source file.
                    myCodeString.Append("<Assembly: AssemblyVersion(""5.0.*"")>" & System.Environment.NewLine)
                    myCodeString.Append("<Assembly: AssemblyFileVersion(""5.0.0.0"")>" & System.Environment.NewLine)
                    myCodeString.Append("<Assembly: AssemblyTitle(""Gallanex.Common.DynamicData.V5"")>" & System.Environment.NewLine)
                    myCodeString.Append("<Assembly: AssemblyDescription(""Dynamic Data Plugin for ACT!"")>" & System.Environment.NewLine)
                    myCodeString.Append("<Assembly: AssemblyProduct(""Gallanex.Common.DynamicData plugin"")>" & System.Environment.NewLine)
                    myCodeString.Append("<Assembly: AssemblyCopyright(""Gallanex Computing 2010"")>" & System.Environment.NewLine)
                    ' The namespace and DynamicClass are opened here and stay open to the end of
                    ' the header; FooterCode's End Class and End Namespace close them, so the two
                    ' texts must be joined in that order.
                    myCodeString.Append("Namespace Gallanex.Common.DynamicCode" & System.Environment.NewLine)
                    myCodeString.Append(" Public Class DynamicClass" & System.Environment.NewLine)

                    ' Each entity class is emitted as a nested class of DynamicClass, which is why
                    ' the locals further down are typed as DynamicClass.Contact and so on. Each
                    ' call reads the current field list from HostFramework, so fields added to the
                    ' database appear as properties the next time the header is built.
                    myCodeString.Append(ActivityClassCode(HostFramework))
                    myCodeString.Append(ContactClassCode(HostFramework))
                    myCodeString.Append(CompanyClassCode(HostFramework))
                    myCodeString.Append(GroupClassCode(HostFramework))
                    myCodeString.Append(OpportunityClassCode(HostFramework))
                    myCodeString.Append(System.Environment.NewLine)
                    ' The generated DynamicMethod takes the host application, the framework and
                    ' the current record of each entity type, and it returns Object; its End
                    ' Function comes from FooterCode. Five locals wrap the current records in the
                    ' nested classes, so body code can write Contact.SomeField instead of going
                    ' through field descriptors. The group wrapper's local is named Groupa, and
                    ' CurrentSubEntity and CurrentSubEntityForm are passed through without a
                    ' wrapper.
                    myCodeString.Append(" Public Shared Function DynamicMethod(ByVal ACTAPPLICATION As Act.UI.ActApplication, _" & System.Environment.NewLine & _
                                           "                              ByVal ACTDATABASE As Act.Framework.ActFramework, _" & System.Environment.NewLine & _
                                           "                              ByVal CurrentSubEntityForm As System.Windows.Forms.Form, _" & System.Environment.NewLine & _
                                           "                              ByVal CurrentSubEntity As Act.Framework.CustomEntities.CustomSubEntity, _" & System.Environment.NewLine & _
                                           "                              ByVal CurrentContact As Act.Framework.Contacts.Contact, _" & System.Environment.NewLine & _
                                           "                              ByVal CurrentCompany As Act.Framework.Companies.Company, _" & System.Environment.NewLine & _
                                           "                              ByVal CurrentGroup As Act.Framework.Groups.Group, _" & System.Environment.NewLine & _
                                           "                              ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, _" & System.Environment.NewLine & _
                                           "                              ByVal CurrentActivity As Act.Framework.Activities.Activity) As Object" & System.Environment.NewLine & _
                           "            Dim Contact As DynamicClass.Contact = New DynamicClass.Contact(ACTDATABASE, CurrentContact)" & System.Environment.NewLine & _
                           "            Dim Company As DynamicClass.Company = New DynamicClass.Company(ACTDATABASE, CurrentCompany)" & System.Environment.NewLine & _
                           "            Dim Groupa As DynamicClass.GroupCurrent = New DynamicClass.GroupCurrent(ACTDATABASE, CurrentGroup)" & System.Environment.NewLine & _
                           "            Dim Opportunity As DynamicClass.Opportunity = New DynamicClass.Opportunity(ACTDATABASE, CurrentOpportunity)" & System.Environment.NewLine & _
                           "            Dim Activity As DynamicClass.Activity = New DynamicClass.Activity(ACTDATABASE, CurrentActivity)" & System.Environment.NewLine)
                    ' The trailing line break keeps the generated locals apart from whatever body
                    ' text the caller appends next.
                    myCodeString.Append(System.Environment.NewLine)

                    '-----------------------------------------
                    ' Create a new file and copy the content
                    '-----------------------------------------
                    If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Gallanex Impact V5\DisplayErrors.txt") Then

                        ' When a DisplayErrors.txt marker exists in a fixed subfolder of the
                        ' user's Personal folder, the generated header is also saved to the Code
                        ' Snippets folder under an Example. prefix. Because that name differs from
                        ' DynamicCode.Header.vb, writing the file never turns it into an override;
                        ' renaming it to drop the prefix would.
                        Dim ExampleFilename As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\Example.DynamicCode.Header.vb"
                        Dim Success As Boolean = False
                        ' Any error while creating or writing the example file is swallowed, so a
                        ' folder that cannot be written to does not stop the header from being
                        ' returned.
                        Try
                            Dim MyStream As New System.IO.StreamWriter(ExampleFilename)
                            MyStream.Write(myCodeString.ToString)
                            MyStream.Close()
                            Success = True
                        Catch ex As Exception

                        End Try

                    End If

                    ' The returned text is the same text that was written to the example file,
                    ' whether or not that write succeeded.
                    Return myCodeString.ToString
                End If
            Else
                ' Unsupported languages get Nothing rather than an empty string.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Contains the Footer for the Dynamic Code
    ''' </summary>
    Public Shared ReadOnly Property FooterCode(ByVal HostFramework As Act.Framework.ActFramework, ByVal Language As String) As String
        Get
            ' Uses the same language check and override rule as HeaderCode but with its own
            ' snippet file, so the header and the footer can be overridden separately. An override
            ' of one must still close, or leave open, exactly the blocks the other one expects.
            If Language = "VB" Then
                ' Find Resource and read it in.
                Dim Filename As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\DynamicCode.Footer.vb"
                If System.IO.File.Exists(Filename) Then
                    Try
                        Dim objStreamReader As New System.IO.StreamReader(Filename)
                        Dim contents As String = objStreamReader.ReadToEnd()
                        objStreamReader.Close()

                        Return contents
                    Catch ex As Exception
                        ' Read errors on an existing footer override are passed to the caller, as
                        ' they are for the header.
                        Throw ex
                    End Try
                Else
                    ' The generated footer closes three blocks in reverse order of opening: the
                    ' DynamicMethod function, DynamicClass and the namespace.
                    Dim myCodeString As New System.Text.StringBuilder("")

                    ' A leading line break keeps End Function on its own line even when the
                    ' caller's body text does not end with one.
                    myCodeString.Append(System.Environment.NewLine)

                    myCodeString.Append("        End Function" & System.Environment.NewLine)
                    myCodeString.Append("    End Class" & System.Environment.NewLine)
                    myCodeString.Append("End Namespace" & System.Environment.NewLine)

                    ' Same marker-file rule as in HeaderCode; the example footer is written next
                    ' to the example header under the Example. prefix, so it is never read back as
                    ' an override.
                    If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Gallanex Impact V5\DisplayErrors.txt") Then

                        Dim ExampleFilename As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\Example.DynamicCode.Footer.vb"
                        Dim Success As Boolean = False
                        ' Write failures are ignored here as well, and the footer is returned
                        ' regardless.
                        Try
                            Dim MyStream As New System.IO.StreamWriter(ExampleFilename)
                            MyStream.Write(myCodeString.ToString)
                            MyStream.Close()
                            Success = True
                        Catch ex As Exception

                        End Try
                    End If

                    Return myCodeString.ToString
                End If
            Else
                ' Same Nothing result as HeaderCode for languages other than VB.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the numeric value of an Act.Framework field data type to the As clause of a generated
    ''' property declaration. The result begins with a space, so it can follow "()" or "ByVal value"
    ''' directly. The Select compares the enum against integer literals, and any value with no Case
    ''' keeps the default assigned first.
    ''' </summary>
    Public Shared Function GetAsString(ByVal FieldType As Act.Framework.Database.FieldDataType) As String
        Try
            ' Default for values that no Case matches; it differs from the String cases only by
            ' the lower-case "as", which VB reads the same way.
            GetAsString = " as String"
            Select Case FieldType

                ' Worked case: a field type with numeric value 13 gives " As DateTime", so the
                ' generated property line ends in "()  As DateTime" with two spaces, which the
                ' compiler accepts.
                Case 13
                    GetAsString = " As DateTime"
                Case 15
                    GetAsString = " As Decimal"
                Case 1
                    GetAsString = " As String"

                ' Values 15, 8 and 9 give Decimal; values 13, 10, 12 and 11 give DateTime.
                Case 8
                    GetAsString = " As Decimal"

                Case 10
                    GetAsString = " As DateTime"

                Case 12
                    GetAsString = " As DateTime"

                Case 9
                    GetAsString = " As Decimal"

                Case 16
                    GetAsString = " As String"

                Case 2
                    GetAsString = " As String"

                Case 3
                    GetAsString = " As String"

                Case 5
                    GetAsString = " As String"

                ' Value 7 is the only one mapped to Integer.
                Case 7
                    GetAsString = " As Integer"

                Case 17
                    GetAsString = " As String"

                ' Value 14 gives Object, so for that field type the generated getter hands back
                ' GetValue's result with no conversion.
                Case 14
                    GetAsString = " As Object"

                Case 11
                    GetAsString = " As DateTime"

                Case 4
                    GetAsString = " As String"

                Case 6
                    GetAsString = " As String"

                ' Value 0 is the only Boolean mapping.
                Case 0
                    GetAsString = " As Boolean"

            End Select

        Catch ex As Exception
            Throw ex
        End Try
        ' Returns the value held in the function-name variable, which is the last assignment made
        ' above.
        Return GetAsString
    End Function

    ''' <summary>
    ''' Removes or replaces characters that cannot appear in a VB identifier or a file name: first a
    ''' fixed list of punctuation, then each character the runtime reports as invalid in file names
    ''' and paths. The callers in this class pass an empty replacement, so the characters are
    ''' dropped: "E-mail Address" becomes "EmailAddress" and "Phone #2" becomes "Phone2". Letters,
    ''' digits and underscores survive, so a leading digit is left for ToIdentifier to handle.
    ''' </summary>
    Public Shared Function StripInvalidCharacters(ByVal TextString As String, ByVal ReplacmentCharacter As String) As String
        ' A Nothing replacement becomes the Chr(0) character rather than an empty string, so in
        ' that case each removed character leaves a NUL character in its place.
        If ReplacmentCharacter Is Nothing Then ReplacmentCharacter = Chr(0)
        StripInvalidCharacters = [String].Empty
        ' A Nothing TextString raises on the first Replace below; in the *ClassCode builders that
        ' exception ends the field loop inside their Try blocks.
        StripInvalidCharacters = TextString
        StripInvalidCharacters = StripInvalidCharacters.Replace(" ", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("/", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("\", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace(":", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("?", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("'", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace(">", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("<", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("|", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("~", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("!", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("@", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("#", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("$", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("%", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("^", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("&", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("*", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("(", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace(")", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("+", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("-", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("`", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("=", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace(",", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace(".", ReplacmentCharacter)
        StripInvalidCharacters = StripInvalidCharacters.Replace("|", ReplacmentCharacter)
        ' These loops add control characters and any other characters that the runtime's file-name
        ' and path rules reject. Characters already replaced above are no longer present, so
        ' listing them again changes nothing.
        For Each BadCharacter As Char In System.IO.Path.GetInvalidFileNameChars()
            StripInvalidCharacters = StripInvalidCharacters.Replace(BadCharacter, ReplacmentCharacter)
        Next BadCharacter
        For Each BadCharacter As Char In System.IO.Path.GetInvalidPathChars()
            StripInvalidCharacters = StripInvalidCharacters.Replace(BadCharacter, ReplacmentCharacter)
        Next BadCharacter
        Return StripInvalidCharacters
    End Function
    ''' <summary>
    ''' Second cleanup stage after StripInvalidCharacters. It drops square brackets, braces and
    ''' semicolons, which that function keeps, and puts an underscore in front when the name starts
    ''' with a digit, because a VB identifier cannot begin with one. Example: "1st Call [old]"
    ''' becomes "1stCall[old]" after stripping and "_1stCallold" here. An empty input stays empty,
    ''' and Name must not be Nothing.
    ''' </summary>
    Private Shared Function ToIdentifier(ByVal Name As String) As String
        Dim Result As String = Name.Replace("[", "").Replace("]", "").Replace("{", "").Replace("}", "").Replace(";", "")
        ' Length is checked first, so an empty name skips the digit test instead of indexing past
        ' its end.
        If Result.Length > 0 AndAlso Char.IsDigit(Result(0)) Then Result = "_" & Result
        Return Result
    End Function

    ''' <summary>
    ''' A property name not yet in UsedNames (VB names ignore case): a name taken by an earlier
    ''' field gets the first free number, "Phone" then "Phone2". The name is added to UsedNames.
    ''' </summary>
    Private Shared Function UniqueName(ByVal Name As String, ByVal UsedNames As System.Collections.Generic.List(Of String)) As String
        ' Each candidate is rebuilt from the original Name, so a third clash gives "Phone3", not
        ' "Phone23". The check runs on upper-cased text, so "phone" after "Phone" is renamed too,
        ' to "phone2".
        Dim Result As String = Name
        Dim Suffix As Integer = 1
        ' Suffix starts at 1 but is raised before its first use, so the first renamed copy gets 2;
        ' a name that is still free never enters the loop and is returned unchanged.
        Do While UsedNames.Contains(Result.ToUpper)
            Suffix += 1
            Result = Name & Suffix.ToString
        Loop
        ' The name actually returned is recorded, so a later field that is itself called "Phone2"
        ' is pushed on to "Phone22".
        UsedNames.Add(Result.ToUpper)
        Return Result
    End Function

    ''' <summary>
    ''' The display name as text inside a generated string literal: each quote character the
    ''' compiler reads as a quote (straight or curly) is doubled and each line break becomes a
    ''' space, so the literal stays closed on its line.
    ''' </summary>
    Private Shared Function ToLiteralText(ByVal Text As String) As String
        ' Each quote is doubled with itself, so curly quotes stay curly. Example: Status "Hot"
        ' becomes Status ""Hot"", which the compiled attribute reads back as Status "Hot".
        For Each Quote As Char In New Char() {ChrW(34), ChrW(&H201C), ChrW(&H201D)}
            Text = Text.Replace(Quote.ToString, Quote & Quote)
        Next
        ' A CR LF pair turns into two spaces, because each of the two characters is replaced on
        ' its own.
        For Each LineBreak As Char In New Char() {ChrW(13), ChrW(10), ChrW(&H85), ChrW(&H2028), ChrW(&H2029)}
            Text = Text.Replace(LineBreak, " "c)
        Next
        Return Text
    End Function

    ''' <summary>
    ''' Create the Opportunity Class VB Code for the Opportunity object. Adds Accessor Methods for each Attribute in the database table.
    ''' </summary>
    Public Shared Function OpportunityClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        ' Builds the text of the nested Opportunity wrapper: fixed members first (constructor,
        ' Save and Update, GetValue and SetValue, descriptor lookups and common record
        ' properties), then one property per field descriptor. Unlike the other entity builders,
        ' it reaches several record members late-bound through CallByName and chooses the
        ' descriptor API at run time from the host version.
        Dim myCodeString As New System.Text.StringBuilder("")

        ' The class name must match the type HeaderCode's DynamicMethod uses for its Opportunity
        ' local, so renaming it here means changing the header as well.
        myCodeString.Append("Public Class Opportunity" & System.Environment.NewLine)
        ' This private field has the same name as the class. VB names ignore case, so a generated
        ' property called Opportunity would clash with it, which is why the field loop below
        ' leaves that name out.
        myCodeString.Append("    Private Opportunity As Act.Framework.Opportunities.Opportunity" & System.Environment.NewLine)
        myCodeString.Append("    Private HostFramework As Act.Framework.ActFramework" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    ' Required SDK constructor" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        ' The constructor only stores the two references and checks neither, so a Nothing record
        ' shows up only on the first member access.
        myCodeString.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)" & System.Environment.NewLine)
        myCodeString.Append("        MyBase.New()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Opportunity = Opportunity" & System.Environment.NewLine)
        myCodeString.Append("        Me.HostFramework = HostFramework" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        ' Save and Update are identical: both invoke the record's Update by name, with a
        ' one-element argument array holding Nothing, and the overload is resolved at run time
        ' from that array.
        myCodeString.Append("    Public Sub Save()" & System.Environment.NewLine)
        myCodeString.Append("        Dim myArgs(0) As Object" & System.Environment.NewLine)
        myCodeString.Append("        myArgs(0) = Nothing" & System.Environment.NewLine)
        myCodeString.Append("        CallByName(Me.Opportunity, ""Update"", CallType.Method, myArgs)" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub Update()" & System.Environment.NewLine)
        myCodeString.Append("        Dim myArgs(0) As Object" & System.Environment.NewLine)
        myCodeString.Append("        myArgs(0) = Nothing" & System.Environment.NewLine)
        myCodeString.Append("        CallByName(Me.Opportunity, ""Update"", CallType.Method, myArgs)" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        ' GetValue looks the descriptor up by column name on every call and scans the whole
        ' descriptor list each time, so each property read is a linear search with no cache.
        myCodeString.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & System.Environment.NewLine)
        myCodeString.Append("        Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                    GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        Return OpportunityFieldDescriptor.GetValue(Me.Opportunity)" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & System.Environment.NewLine)
        myCodeString.Append("    If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then" & System.Environment.NewLine)
        myCodeString.Append("        Dim OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                  GetOpportunityFieldDescriptorByColumnNameMutable(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        OpportunityFieldDescriptor.SetValue(Me.Opportunity, Value)" & System.Environment.NewLine)
        myCodeString.Append("    Else" & System.Environment.NewLine)
        myCodeString.Append("        Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                  GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        OpportunityFieldDescriptor.SetValue(Me.Opportunity, Value)" & System.Environment.NewLine)
        myCodeString.Append("    End If" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        ' Both lookups compare upper-cased column names, so "Cust_Status" matches "CUST_STATUS".
        ' They return the first match in descriptor order and Nothing when none matches, and
        ' GetValue or SetValue then raises a null-reference error on that descriptor.
        myCodeString.Append("    Private Function GetOpportunityFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor" & System.Environment.NewLine)
        myCodeString.Append("        '------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        ' Check all other fields in the GetOpportunityFieldDescriptors" & System.Environment.NewLine)
        myCodeString.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & System.Environment.NewLine)
        myCodeString.Append("        '----------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        For Each cField1 As Act.Framework.Opportunities.OpportunityFieldDescriptor In HostFramework.Opportunities.GetOpportunityFieldDescriptors()" & System.Environment.NewLine)
        myCodeString.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & System.Environment.NewLine)
        myCodeString.Append("                Return cField1" & System.Environment.NewLine)
        myCodeString.Append("                Exit For" & System.Environment.NewLine)
        myCodeString.Append("            End If" & System.Environment.NewLine)
        myCodeString.Append("        Next" & System.Environment.NewLine)
        myCodeString.Append("        Return Nothing" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)
        ' The mutable lookup walks GetFieldDescriptors as Object, so ColumnName is bound late and
        ' the match is converted to MutableEntityFieldDescriptor at the Return.
        myCodeString.Append("    Private Function GetOpportunityFieldDescriptorByColumnNameMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor" & System.Environment.NewLine)
        myCodeString.Append("        '------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        ' Check all other fields in the GetOpportunityFieldDescriptors" & System.Environment.NewLine)
        myCodeString.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & System.Environment.NewLine)
        myCodeString.Append("        '----------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        For Each cField1 As object In HostFramework.Opportunities.GetFieldDescriptors()" & System.Environment.NewLine)
        myCodeString.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & System.Environment.NewLine)
        myCodeString.Append("                Return cField1" & System.Environment.NewLine)
        myCodeString.Append("                Exit For" & System.Environment.NewLine)
        myCodeString.Append("            End If" & System.Environment.NewLine)
        myCodeString.Append("        Next" & System.Environment.NewLine)
        myCodeString.Append("        Return Nothing" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)

        ' Add some Default Accessor Methods for things that are in every Opportunity record
        myCodeString.Append("            Public ReadOnly Property Created() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Opportunity.Created" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)
        ' Add some more Default Accessor Methods for things that are in every Opportunity record
        myCodeString.Append("            Public ReadOnly Property ID() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        ' ID is exposed as its ToString text, not as the record's own ID type; the same holds in
        ' the Group, Company and Contact wrappers.
        myCodeString.Append("                    Return Opportunity.ID.ToString()" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property IsNew() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        ' IsNew is read through CallByName as a property get, whereas the Group, Company and
        ' Contact wrappers read it directly.
        myCodeString.Append("                    Return CallByName(Me.Opportunity, ""IsNew"", CallType.Get)" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property HasChanges() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Opportunity.HasChanges" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastEditor() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Opportunity.LastEditor" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastModified() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Opportunity.LastModified" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & System.Environment.NewLine)
        myCodeString.Append("                 Dim myArgs(0) As Object" & System.Environment.NewLine)
        myCodeString.Append("                 myArgs(0) = User" & System.Environment.NewLine)
        ' SetRecordManager also goes through CallByName, with the User as the only element of the
        ' argument array.
        myCodeString.Append("                 CallByName(Me.Opportunity, ""SetRecordManager"", CallType.Method, myArgs)" & System.Environment.NewLine)
        myCodeString.Append("            End Sub" & System.Environment.NewLine)

        ' Loop thru all of the Fields in the Opportunity table

        Try

            ' The field list comes from casting the Opportunities manager to MutableEntityManager,
            ' and each entry is handled as Object, so DisplayName, ACTFieldType, IsReadOnly and
            ' ColumnName are all bound late. A failed cast or a missing member raises inside the
            ' Try and ends the loop.
            Dim FieldsCollection As Act.Framework.ComponentModel.DBFieldDescriptor() = CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
            ' UsedNames is local to this call, so numbering restarts in each entity class, and two
            ' wrappers can both have a property named Phone.
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each Field As Object In FieldsCollection
                'Description=Display Name
                Dim Description As String = ToIdentifier(StripInvalidCharacters(Field.DisplayName, ""))
                ' The test runs on the cleaned name before numbering. A field whose cleaned name
                ' is "opportunity" in any letter case is left out entirely rather than renamed, so
                ' it also takes no slot in UsedNames.
                If Not Description.ToUpper = "OPPORTUNITY" Then
                    Description = UniqueName(Description, UsedNames)
                    Dim Returns As String = GetAsString(Field.ACTFieldType)
                    ' The attribute keeps the original display name. For display name Close Date
                    ' the emitted line reads <System.ComponentModel.Description("DisplayName
                    ' =Close Date.")> _ and the trailing underscore carries the attribute on to
                    ' the property line.
                    myCodeString.Append("        <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(Field.DisplayName) & ".""" & ")> _" & System.Environment.NewLine)
                    ' A read-only field gets a ReadOnly property with only a Get; any other field
                    ' also gets the Set below. Example: a read-only field of type value 13 named
                    ' CloseDate yields "Public ReadOnly Property CloseDate()  As DateTime".
                    myCodeString.Append("    Public " & IIf(Field.IsReadOnly, "ReadOnly", "") & " Property " & Description & "() " & Returns & "" & System.Environment.NewLine)

                    myCodeString.Append("        Get" & System.Environment.NewLine)
                    ' The getter passes the raw column name, not the display name, so a renamed
                    ' duplicate such as Phone2 still reads its own column.
                    myCodeString.Append("            Return GetValue(""" & Field.ColumnName & """)" & System.Environment.NewLine)
                    myCodeString.Append("        End Get" & System.Environment.NewLine)
                    If Not Field.IsReadOnly Then
                        ' The Set parameter repeats the property's As clause, because VB requires
                        ' a Set parameter to have the same type as its property.
                        myCodeString.Append("        Set(ByVal value " & Returns & ")" & System.Environment.NewLine)
                        myCodeString.Append("             Me.SetValue(""" & Field.ColumnName & """, value)" & System.Environment.NewLine)
                        myCodeString.Append("        End Set" & System.Environment.NewLine)
                    End If

                    myCodeString.Append("    End Property" & System.Environment.NewLine)

                End If
            Next
        Catch ex As Exception

        End Try

        ' Finish the Class
        myCodeString.Append("End Class" & System.Environment.NewLine)

        ' Any exception in the field loop is swallowed, so the class is still closed and returned
        ' with the fixed members and the field properties appended before the failure.
        Return myCodeString.ToString

    End Function


    ''' <summary>
    ''' Create the GroupCurrent Class VB Code for the Group object. Adds Accessor Methods for each Attribute in the database table.
    ''' </summary>
    Public Shared Function GroupClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        ' Builds the nested GroupCurrent wrapper in the same pattern as the Opportunity one, but
        ' it calls Update, IsNew and SetRecordManager directly on the Group. It uses only the
        ' group-specific descriptor API, with no host-version branch.
        Dim myCodeString As New System.Text.StringBuilder("")

        ' GroupCurrent is the type HeaderCode declares its Groupa local with, so the two names
        ' have to change together.
        myCodeString.Append("Public Class GroupCurrent" & System.Environment.NewLine)
        myCodeString.Append("    Private GroupCurrent As Act.Framework.Groups.Group" & System.Environment.NewLine)
        myCodeString.Append("    Private HostFramework As Act.Framework.ActFramework" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    ' Required SDK constructor" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal GroupCurrent As Act.Framework.Groups.Group)" & System.Environment.NewLine)
        myCodeString.Append("        MyBase.New()" & System.Environment.NewLine)
        myCodeString.Append("        Me.GroupCurrent = GroupCurrent" & System.Environment.NewLine)
        myCodeString.Append("        Me.HostFramework = HostFramework" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub Save()" & System.Environment.NewLine)
        ' Save and Update are two names for the same call to the group's Update, so body code may
        ' use either.
        myCodeString.Append("        Me.GroupCurrent.Update()" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub Update()" & System.Environment.NewLine)
        myCodeString.Append("        Me.GroupCurrent.Update()" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        ' Each GetValue and SetValue call scans GetGroupFieldDescriptors again for a matching
        ' upper-cased column name.
        myCodeString.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & System.Environment.NewLine)
        myCodeString.Append("        Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                    GetGroupFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        Return GroupFieldDescriptor.GetValue(Me.GroupCurrent)" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & System.Environment.NewLine)
        myCodeString.Append("        Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                  GetGroupFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        GroupFieldDescriptor.SetValue(Me.GroupCurrent, Value)" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        ' Returns Nothing for an unknown column, and GetValue or SetValue then fails when it uses
        ' that descriptor.
        myCodeString.Append("    Private Function GetGroupFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Groups.GroupFieldDescriptor" & System.Environment.NewLine)
        myCodeString.Append("        '------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        ' Check all other fields in the GetGroupFieldDescriptors" & System.Environment.NewLine)
        myCodeString.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & System.Environment.NewLine)
        myCodeString.Append("        '----------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        For Each cField1 As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors()" & System.Environment.NewLine)
        myCodeString.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & System.Environment.NewLine)
        myCodeString.Append("                Return cField1" & System.Environment.NewLine)
        myCodeString.Append("                Exit For" & System.Environment.NewLine)
        myCodeString.Append("            End If" & System.Environment.NewLine)
        myCodeString.Append("        Next" & System.Environment.NewLine)
        myCodeString.Append("        Return Nothing" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)

        ' Add some Default Accessor Methods for things that are in every Group record
        myCodeString.Append("            Public ReadOnly Property Created() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return GroupCurrent.Created" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)
        ' Add some more Default Accessor Methods for things that are in every Group record
        myCodeString.Append("            Public ReadOnly Property ID() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return GroupCurrent.ID.ToString()" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property IsNew() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return GroupCurrent.IsNew" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property HasChanges() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return GroupCurrent.HasChanges" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastEditor() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return GroupCurrent.LastEditor" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastModified() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return GroupCurrent.LastModified" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & System.Environment.NewLine)
        myCodeString.Append("                GroupCurrent.SetRecordManager(User)" & System.Environment.NewLine)
        myCodeString.Append("            End Sub" & System.Environment.NewLine)

        ' Loop thru all of the Fields in the Group table

        Try

            ' Unlike the Opportunity builder, fields arrive typed as GroupFieldDescriptor, so the
            ' member access in this loop is bound at compile time.
            Dim FieldsCollection As Act.Framework.Groups.GroupFieldDescriptor() = HostFramework.Groups.GetGroupFieldDescriptors
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each Field As Act.Framework.Groups.GroupFieldDescriptor In FieldsCollection
                'Description=Display Name
                Dim Description As String = ToIdentifier(StripInvalidCharacters(Field.DisplayName, ""))
                ' A field whose cleaned name is Group in any letter case is skipped rather than
                ' numbered.
                If Not Description.ToUpper = "GROUP" Then
                    Description = UniqueName(Description, UsedNames)
                    Dim Returns As String = GetAsString(Field.ACTFieldType)
                    ' Same attribute, property and accessor text as in the Opportunity builder;
                    ' only the leading indentation differs, and the compiler ignores it.
                    myCodeString.Append(" <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(Field.DisplayName) & ".""" & ")> _" & System.Environment.NewLine)
                    myCodeString.Append("    Public " & IIf(Field.IsReadOnly, "ReadOnly", "") & " Property " & Description & "() " & Returns & "" & System.Environment.NewLine)
                    myCodeString.Append("        Get" & System.Environment.NewLine)
                    myCodeString.Append("            Return GetValue(""" & Field.ColumnName & """)" & System.Environment.NewLine)
                    myCodeString.Append("        End Get" & System.Environment.NewLine)
                    If Not Field.IsReadOnly Then
                        myCodeString.Append("        Set(ByVal value " & Returns & ")" & System.Environment.NewLine)
                        myCodeString.Append("             Me.SetValue(""" & Field.ColumnName & """, value)" & System.Environment.NewLine)
                        myCodeString.Append("        End Set" & System.Environment.NewLine)
                    End If
                    myCodeString.Append("    End Property" & System.Environment.NewLine)
                End If
            Next
        Catch ex As Exception

        End Try

        ' Finish the Class
        myCodeString.Append("End Class" & System.Environment.NewLine)

        ' Errors while reading group fields are swallowed; the class text is still closed and
        ' returned.
        Return myCodeString.ToString

    End Function

    ''' <summary>
    ''' Create the Company Class VB Code for the Company object. Adds Accessor Methods for each Attribute in the database table.
    ''' </summary>
    Public Shared Function CompanyClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        ' Builds the nested Company wrapper. Apart from type names it emits the same members as
        ' GroupClassCode, and HeaderCode declares its Company local with this class.
        Dim myCodeString As New System.Text.StringBuilder("")

        myCodeString.Append("Public Class Company" & System.Environment.NewLine)
        ' The private field named Company is why a field cleaned to Company is excluded below; a
        ' property of that name would duplicate this field.
        myCodeString.Append("    Private Company As Act.Framework.Companies.Company" & System.Environment.NewLine)
        myCodeString.Append("    Private HostFramework As Act.Framework.ActFramework" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    ' Required SDK constructor" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Company As Act.Framework.Companies.Company)" & System.Environment.NewLine)
        myCodeString.Append("        MyBase.New()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Company = Company" & System.Environment.NewLine)
        myCodeString.Append("        Me.HostFramework = HostFramework" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub Save()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Company.Update()" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub Update()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Company.Update()" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & System.Environment.NewLine)
        myCodeString.Append("        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                    GetCompanyFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        Return CompanyFieldDescriptor.GetValue(Me.Company)" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & System.Environment.NewLine)
        myCodeString.Append("        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                  GetCompanyFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        CompanyFieldDescriptor.SetValue(Me.Company, Value)" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Private Function GetCompanyFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Companies.CompanyFieldDescriptor" & System.Environment.NewLine)
        myCodeString.Append("        '------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        ' Check all other fields in the GetCompanyFieldDescriptors" & System.Environment.NewLine)
        myCodeString.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & System.Environment.NewLine)
        myCodeString.Append("        '----------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        For Each cField1 As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors()" & System.Environment.NewLine)
        myCodeString.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & System.Environment.NewLine)
        myCodeString.Append("                Return cField1" & System.Environment.NewLine)
        myCodeString.Append("                Exit For" & System.Environment.NewLine)
        myCodeString.Append("            End If" & System.Environment.NewLine)
        myCodeString.Append("        Next" & System.Environment.NewLine)
        myCodeString.Append("        Return Nothing" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)

        ' Add some Default Accessor Methods for things that are in every Company record
        myCodeString.Append("            Public ReadOnly Property Created() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Company.Created" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)
        ' Add some more Default Accessor Methods for things that are in every Company record
        myCodeString.Append("            Public ReadOnly Property ID() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Company.ID.ToString()" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property IsNew() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Company.IsNew" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property HasChanges() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Company.HasChanges" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastEditor() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Company.LastEditor" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastModified() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Company.LastModified" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & System.Environment.NewLine)
        myCodeString.Append("                Company.SetRecordManager(User)" & System.Environment.NewLine)
        myCodeString.Append("            End Sub" & System.Environment.NewLine)

        ' Loop thru all of the Fields in the Company table

        Try

            ' Descriptors are read once here to generate properties, and the generated lookups
            ' read them again at run time, so a field removed in between makes the lookup return
            ' Nothing.
            Dim FieldsCollection As Act.Framework.Companies.CompanyFieldDescriptor() = HostFramework.Companies.GetCompanyFieldDescriptors
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each Field As Act.Framework.Companies.CompanyFieldDescriptor In FieldsCollection
                'Description=Display Name
                Dim Description As String = ToIdentifier(StripInvalidCharacters(Field.DisplayName, ""))
                If Not Description.ToUpper = "COMPANY" Then
                    ' Numbering applies only to names that pass the Company test, so a skipped
                    ' field never uses up a name.
                    Description = UniqueName(Description, UsedNames)
                    Dim Returns As String = GetAsString(Field.ACTFieldType)
                    ' A display name with quotes, such as Rating "A", is written as Rating ""A""
                    ' inside the attribute literal.
                    myCodeString.Append(" <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(Field.DisplayName) & ".""" & ")> _" & System.Environment.NewLine)
                    myCodeString.Append("    Public " & IIf(Field.IsReadOnly, "ReadOnly", "") & " Property " & Description & "() " & Returns & "" & System.Environment.NewLine)
                    myCodeString.Append("        Get" & System.Environment.NewLine)
                    myCodeString.Append("            Return GetValue(""" & Field.ColumnName & """)" & System.Environment.NewLine)
                    myCodeString.Append("        End Get" & System.Environment.NewLine)
                    If Not Field.IsReadOnly Then
                        myCodeString.Append("        Set(ByVal value " & Returns & ")" & System.Environment.NewLine)
                        myCodeString.Append("             Me.SetValue(""" & Field.ColumnName & """, value)" & System.Environment.NewLine)
                        myCodeString.Append("        End Set" & System.Environment.NewLine)
                    End If
                    myCodeString.Append("    End Property" & System.Environment.NewLine)
                End If
            Next
        Catch ex As Exception

        End Try

        ' Finish the Class
        myCodeString.Append("End Class" & System.Environment.NewLine)

        ' Returned even when the field loop stopped part-way.
        Return myCodeString.ToString

    End Function


    ''' <summary>
    ''' Create the Contact Class VB Code for the Contact object. Adds Accessor Methods for each Attribute in the database table.
    ''' </summary>
    Public Shared Function ContactClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        ' Builds the nested Contact wrapper in the same pattern, plus a few contact-only accessors
        ' and a method that links the contact to a company.
        Dim myCodeString As New System.Text.StringBuilder("")

        ' Class Definitons, Attrivutes, Events, Methods and Calls to the SDK

        myCodeString.Append("Public Class Contact" & System.Environment.NewLine)
        ' The private Contact field is why a field cleaned to Contact is skipped in the loop
        ' below.
        myCodeString.Append("    Private Contact As Act.Framework.Contacts.Contact" & System.Environment.NewLine)
        myCodeString.Append("    Private HostFramework As Act.Framework.ActFramework" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    ' Required SDK constructor" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Contact As Act.Framework.Contacts.Contact)" & System.Environment.NewLine)
        myCodeString.Append("        MyBase.New()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Contact = Contact" & System.Environment.NewLine)
        myCodeString.Append("        Me.HostFramework = HostFramework" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub Save()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Contact.Update()" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub Update()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Contact.Update()" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & System.Environment.NewLine)
        myCodeString.Append("        Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                    GetContactFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        Return ContactFieldDescriptor.GetValue(Me.Contact)" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & System.Environment.NewLine)
        myCodeString.Append("        Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _" & System.Environment.NewLine)
        myCodeString.Append("                  GetContactFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & System.Environment.NewLine)
        myCodeString.Append("        ContactFieldDescriptor.SetValue(Me.Contact, Value)" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        myCodeString.Append("    Private Function GetContactFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Contacts.ContactFieldDescriptor" & System.Environment.NewLine)
        myCodeString.Append("        '------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        ' Check all other fields in the GetContactFieldDescriptors" & System.Environment.NewLine)
        myCodeString.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & System.Environment.NewLine)
        myCodeString.Append("        '----------------------------------------------------------------" & System.Environment.NewLine)
        myCodeString.Append("        For Each cField1 As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()" & System.Environment.NewLine)
        myCodeString.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & System.Environment.NewLine)
        myCodeString.Append("                Return cField1" & System.Environment.NewLine)
        myCodeString.Append("                Exit For" & System.Environment.NewLine)
        myCodeString.Append("            End If" & System.Environment.NewLine)
        myCodeString.Append("        Next" & System.Environment.NewLine)
        myCodeString.Append("        Return Nothing" & System.Environment.NewLine)
        myCodeString.Append("    End Function" & System.Environment.NewLine)

        ' Add some Default Accessor Methods for things that are in every Contact record
        myCodeString.Append("             Public ReadOnly Property CompanyID() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        ' CompanyID and ContactType are returned as ToString text, whatever their types are on the
        ' record.
        myCodeString.Append("                    Return Contact.CompanyID.ToString" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)
        myCodeString.Append("             Public ReadOnly Property ContactType() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.ContactType.ToString()" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)
        myCodeString.Append("            Public ReadOnly Property Created() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.Created" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)
        ' Add some more Default Accessor Methods for things that are in every Contact record
        myCodeString.Append("            Public ReadOnly Property FullName() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.FullName" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)
        ' Add some more Default Accessor Methods for things that are in every Contact record
        myCodeString.Append("            Public ReadOnly Property ID() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.ID.ToString()" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property IsNew() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.IsNew" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property HasChanges() As Boolean" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.HasChanges" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastEditor() As String" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.LastEditor" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public ReadOnly Property LastModified() As DateTime" & System.Environment.NewLine)
        myCodeString.Append("                Get" & System.Environment.NewLine)
        myCodeString.Append("                    Return Contact.LastModified" & System.Environment.NewLine)
        myCodeString.Append("                End Get" & System.Environment.NewLine)
        myCodeString.Append("            End Property" & System.Environment.NewLine)

        myCodeString.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & System.Environment.NewLine)
        myCodeString.Append("                Contact.SetRecordManager(User)" & System.Environment.NewLine)
        myCodeString.Append("            End Sub" & System.Environment.NewLine)

        ' SetCompanyLink expects a framework Company, such as DynamicMethod's CurrentCompany
        ' argument, not the DynamicClass.Company wrapper, whose record field is private.
        myCodeString.Append("            Public Sub SetCompanyLink(ByVal Company As Act.Framework.Companies.Company)" & System.Environment.NewLine)
        myCodeString.Append("                Contact.SetCompanyLink(Company)" & System.Environment.NewLine)
        myCodeString.Append("            End Sub" & System.Environment.NewLine)

        ' Loop thru all of the Fields in the Contact table

        Try

            ' Contact fields arrive as typed descriptors, as in the Group and Company builders.
            Dim FieldsCollection As Act.Framework.Contacts.ContactFieldDescriptor() = HostFramework.Contacts.GetContactFieldDescriptors
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each Field As Act.Framework.Contacts.ContactFieldDescriptor In FieldsCollection
                Dim Status As String
                If Field.DisplayName.Contains("Status") Then
                    Status = ""
                End If
                'Description=Display Name
                Dim Description As String = ToIdentifier(StripInvalidCharacters(Field.DisplayName, ""))
                ' Example: display name "Address 1" becomes "Address1", and a second field with
                ' the same cleaned name becomes "Address12".
                If Not Description.ToUpper = "CONTACT" Then
                    Description = UniqueName(Description, UsedNames)
                    Dim Returns As String = GetAsString(Field.ACTFieldType)
                    myCodeString.Append(" <System.ComponentModel.Description(""DisplayName =" & ToLiteralText(Field.DisplayName) & ".""" & ")> _" & System.Environment.NewLine)
                    myCodeString.Append("    Public " & IIf(Field.IsReadOnly, "ReadOnly", "") & " Property " & Description & "() " & Returns & "" & System.Environment.NewLine)
                    myCodeString.Append("        Get" & System.Environment.NewLine)
                    myCodeString.Append("            Return GetValue(""" & Field.ColumnName & """)" & System.Environment.NewLine)
                    myCodeString.Append("        End Get" & System.Environment.NewLine)
                    If Not Field.IsReadOnly Then
                        myCodeString.Append("        Set(ByVal value " & Returns & ")" & System.Environment.NewLine)
                        myCodeString.Append("             Me.SetValue(""" & Field.ColumnName & """, value)" & System.Environment.NewLine)
                        myCodeString.Append("        End Set" & System.Environment.NewLine)
                    End If
                    myCodeString.Append("    End Property" & System.Environment.NewLine)
                End If
            Next
        Catch ex As Exception

        End Try

        ' Finish the Class
        myCodeString.Append("End Class" & System.Environment.NewLine)

        ' Returns the class text even if reading the contact fields failed.
        Return myCodeString.ToString


    End Function

    ''' <summary>
    ''' Create the Activity Class VB Code for the Activity object.
    ''' </summary>
    Public Shared Function ActivityClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        ' Builds a minimal Activity wrapper with no field properties, GetValue or SetValue;
        ' through it, body code can only create activities.
        Dim myCodeString As New System.Text.StringBuilder("")

        myCodeString.Append("Public Class Activity" & System.Environment.NewLine)
        myCodeString.Append("    Private Activity As Act.Framework.Activities.Activity" & System.Environment.NewLine)
        myCodeString.Append("    Private HostFramework As Act.Framework.ActFramework" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    ' Required SDK constructor" & System.Environment.NewLine)
        myCodeString.Append("    '---------------------------------" & System.Environment.NewLine)
        myCodeString.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity)" & System.Environment.NewLine)
        myCodeString.Append("        MyBase.New()" & System.Environment.NewLine)
        myCodeString.Append("        Me.Activity = Activity" & System.Environment.NewLine)
        myCodeString.Append("        Me.HostFramework = HostFramework" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)

        ' The parameterless Create passes the activity type name Meeting to the overload below.
        myCodeString.Append("    Public Sub Create()" & System.Environment.NewLine)
        myCodeString.Append("     me.Create(""Meeting"")" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)

        myCodeString.Append("    Public Sub Create(byval ActivityType as String)" & System.Environment.NewLine)
        ' Looks the activity type up by name, creates an activity of that type and calls Update on
        ' it at once. The new activity is not stored in the wrapper, whose Activity field keeps
        ' the record passed to the constructor.
        myCodeString.Append("        me.HostFramework.Activities.CreateActivity(Me.HostFramework.Activities.GetActivityType(ActivityType)).Update()" & System.Environment.NewLine)
        myCodeString.Append("    End Sub" & System.Environment.NewLine)
        ' Finish the Class
        myCodeString.Append("End Class" & System.Environment.NewLine)


        ' Closed with End Class like the other builders, so the nested classes stay balanced
        ' inside DynamicClass.
        Return myCodeString.ToString


    End Function

End Class
