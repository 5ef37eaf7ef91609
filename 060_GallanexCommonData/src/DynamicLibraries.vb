' Generates Visual Basic source text for a dynamic-code module that works against an Act framework
' database. HeaderCode emits Imports, assembly attributes, an opening namespace and DynamicClass,
' and the nested wrapper classes from ActivityClassCode, ContactClassCode, CompanyClassCode,
' GroupClassCode and OpportunityClassCode. It then emits the still-open signature and locals of
' DynamicMethod, and FooterCode closes the function, class and namespace, so text placed between
' the two becomes the method body. Either half is replaced wholesale by a snippet file when one
' exists beside the host executable, and a marker file in the user's Personal folder makes each
' generated half also be written out as an example file. The wrapper generators read field
' descriptors from the ActFramework passed in and turn each field into a typed property, using
' StripInvalidCharacters, ToIdentifier and UniqueName for the name, GetAsString for the type and
' ToLiteralText for the description text.
Imports System
Imports System.Xml
Imports System.IO
Imports System.Data
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Gallanex.Common.Utilities

''' <summary>
''' Holds only Shared members and no state, so each call rebuilds its text from the files on disk
''' and the ActFramework argument as they are at that moment.
''' </summary>
Public Class DynamicLibraries
    ''' <summary>
    ''' Returns the opening half of the dynamic module for Language "VB": the whole contents of
    ''' DynamicCode.Header.vb when that file exists, otherwise text generated from HostFramework's
    ''' field descriptors. HostFramework is read only on the generated path, where it is handed to
    ''' the five class generators.
    ''' </summary>
    Public Shared ReadOnly Property HeaderCode(ByVal HostFramework As Act.Framework.ActFramework, ByVal Language As String) As String

        Get
            ' Any Language other than "VB" skips both the snippet file and the generator and falls
            ' to the Else branch, which returns Nothing.
            If Language = "VB" Then
                ' The override is looked up under the Plugins folder beside the running host
                ' executable, in a Code Snippets subfolder; FooterCode looks in the same folder
                ' for its own file.
                Dim FILEPATH As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\DynamicCode.Header.vb"
                '----------------------------
                ' does the file exist
                '----------------------------

                If FilE.Exists(FILEPATH) Then
                    '-----------------------------
                    ' try and open the file
                    '-----------------------------

                    Try
                        ' When the snippet exists its text is returned unchanged, with no
                        ' generated wrapper classes and no example export, so a custom header must
                        ' itself open the namespace, DynamicClass and DynamicMethod that the
                        ' footer in use closes.
                        Dim tsr As New StreamReader(FILEPATH)
                        Dim sPayLoad As String
                        sPayLoad = tsr.ReadToEnd
                        tsr.Close()
                        Return sPayLoad
                    Catch ex As Exception
                        ' A read failure does not fall back to the generated header; the exception
                        ' propagates to whoever read the property.
                        Throw ex
                    End Try
                End If

                '-------------------------------------------
                ' if the file does not exist then
                ' build the default header code
                '-------------------------------------------
                Dim sbHeaderCode As New System.Text.StringBuilder("")

                ' These Imports lines come first in the generated text, ahead of the assembly
                ' attributes and the namespace, which is the order the VB compiler requires.
                sbHeaderCode.Append("Imports System" & vbNewLine)
                sbHeaderCode.Append("Imports System.Xml" & vbNewLine)
                sbHeaderCode.Append("Imports System.Data" & vbNewLine)
                sbHeaderCode.Append("Imports System.Reflection" & vbNewLine)
                sbHeaderCode.Append("Imports System.Runtime.InteropServices" & vbNewLine)
                sbHeaderCode.Append("Imports System.Windows.Forms" & vbNewLine)
                sbHeaderCode.Append("Imports Microsoft.VisualBasic" & vbNewLine)
                sbHeaderCode.Append("Imports Gallanex.Common.Utilities" & vbNewLine)
                ' The assembly attributes give the compiled dynamic assembly fixed metadata; the
                ' asterisk in AssemblyVersion lets the compiler fill in the build and revision
                ' numbers.
                sbHeaderCode.Append("<Assembly: AssemblyVersion(""6.0.*"")>" & vbNewLine)
                sbHeaderCode.Append("<Assembly: AssemblyFileVersion(""8.0.0.0"")>" & vbNewLine)
                sbHeaderCode.Append("<Assembly: AssemblyTitle(""Gallanex.Common.DynamicData.v11"")>" & vbNewLine)
                sbHeaderCode.Append("<Assembly: AssemblyDescription(""Dynamic Data Plugin for ACT!"")>" & vbNewLine)
                sbHeaderCode.Append("<Assembly: AssemblyProduct(""Gallanex.Common.DynamicData plugin"")>" & vbNewLine)
                sbHeaderCode.Append("<Assembly: AssemblyCopyright(""Gallanex Computing 2018"")>" & vbNewLine)

                ' The namespace and DynamicClass opened here stay open through the end of
                ' HeaderCode, so the wrapper classes appended next are nested inside DynamicClass,
                ' and FooterCode supplies the matching End Class and End Namespace.
                sbHeaderCode.Append("Namespace Gallanex.Common.DynamicCode" & vbNewLine)
                sbHeaderCode.Append(" Public Class DynamicClass" & vbNewLine)


                'Activity
                sbHeaderCode.Append(ActivityClassCode(HostFramework))
                'Contact Class
                sbHeaderCode.Append(ContactClassCode(HostFramework))
                'Company Class
                sbHeaderCode.Append(CompanyClassCode(HostFramework))
                'Group Class
                sbHeaderCode.Append(GroupClassCode(HostFramework))
                'Opportunity Class
                sbHeaderCode.Append(OpportunityClassCode(HostFramework))

                '---------------------------------
                ' Use default method definition
                '---------------------------------
                sbHeaderCode.Append(vbNewLine)
                ' DynamicMethod's signature is written with line-continuation underscores so the
                ' parameter list stays one logical statement, and it is left without End Function;
                ' the current records arrive as its parameters.
                sbHeaderCode.Append(" Public Shared Function DynamicMethod(ByVal ACTAPPLICATION As Act.UI.ActApplication, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal ACTDATABASE As Act.Framework.ActFramework, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal CurrentSubEntityForm As System.Windows.Forms.Form, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal CurrentSubEntity As Act.Framework.CustomEntities.CustomSubEntity, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal CurrentContact As Act.Framework.Contacts.Contact, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal CurrentCompany As Act.Framework.Companies.Company, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal CurrentGroup As Act.Framework.Groups.Group, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, _" & vbNewLine)
                sbHeaderCode.Append("                              ByVal CurrentActivity As Act.Framework.Activities.Activity) As Object" & vbNewLine)

                ' Each wrapper is built from ACTDATABASE and one current record, so code after the
                ' header can use Contact, Company, Groupa, Opportunity and Activity; the types are
                ' written as DynamicClass.X because most locals carry their class's own name.
                sbHeaderCode.Append("            Dim Contact As DynamicClass.Contact = New DynamicClass.Contact(ACTDATABASE, CurrentContact)" & vbNewLine)
                sbHeaderCode.Append("            Dim Company As DynamicClass.Company = New DynamicClass.Company(ACTDATABASE, CurrentCompany)" & vbNewLine)
                sbHeaderCode.Append("            Dim Groupa As DynamicClass.GroupCurrent = New DynamicClass.GroupCurrent(ACTDATABASE, CurrentGroup)" & vbNewLine)
                sbHeaderCode.Append("            Dim Opportunity As DynamicClass.Opportunity = New DynamicClass.Opportunity(ACTDATABASE, CurrentOpportunity)" & vbNewLine)
                sbHeaderCode.Append("            Dim Activity As DynamicClass.Activity = New DynamicClass.Activity(ACTDATABASE, CurrentActivity)" & vbNewLine)

                ' The header ends with this blank line inside DynamicMethod; whatever is appended
                ' after it, up to FooterCode's End Function, runs as the method body.
                sbHeaderCode.Append(vbNewLine)
                '------------------------------------------
                ' Check if we should export sample file
                ' for easy editing
                ' Backup file
                '------------------------------------------
                If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V11\DisplayErrors.txt") Then
                    ' The export runs only while DisplayErrors.txt exists in the product subfolder
                    ' of the user's Personal folder. The example goes to a different file name
                    ' from DynamicCode.Header.vb, so it is never read back as the override;
                    ' copying it to that name would make it one.
                    Dim SamplePath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\Example.DynamicCode.Header.vb"
                    Dim ExportOK As Boolean = False
                    '-----------------------------
                    ' try and open the backup file
                    '-----------------------------

                    Try
                        ' StreamWriter on a path replaces any earlier example file, so a
                        ' successful write reflects the descriptors as they were at this call; any
                        ' write error is caught and ignored and does not affect the return value.
                        Dim tsd As New StreamWriter(SamplePath)
                        tsd.Write(sbHeaderCode.ToString)
                        tsd.Close()
                        ExportOK = True
                    Catch ex As Exception
                    End Try
                End If


                ' The generated header is returned whether or not the example export succeeded.
                Return sbHeaderCode.ToString
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns the closing half that matches HeaderCode: DynamicCode.Footer.vb verbatim when
    ''' present, otherwise End Function, End Class and End Namespace. It follows the same Language
    ''' check, read-and-rethrow and example-export steps as HeaderCode, and it never reads
    ''' HostFramework.
    ''' </summary>
    Public Shared ReadOnly Property FooterCode(ByVal HostFramework As Act.Framework.ActFramework, ByVal Language As String) As String

        Get
            If Language = "VB" Then

                ' Header and footer overrides are checked independently, so one can be customised
                ' while the other is still generated; together they must still open and close the
                ' same blocks in the same order.
                Dim FILEPATH As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\DynamicCode.Footer.vb"
                '----------------------------
                ' does the file exist
                '----------------------------

                If FilE.Exists(FILEPATH) Then
                    '-----------------------------
                    ' try and open the file
                    '-----------------------------

                    Try
                        Dim tsr As New StreamReader(FILEPATH)
                        Dim sPayLoad As String
                        sPayLoad = tsr.ReadToEnd
                        tsr.Close()
                        Return sPayLoad
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If

                ' The generated footer opens with an empty line, so the closing statements start
                ' on their own line even when the method body text does not end with a line break.
                Dim sbFooterCode As New System.Text.StringBuilder("")
                sbFooterCode.Append("" & vbNewLine)
                ' The three closers match, innermost first, the DynamicMethod, DynamicClass and
                ' namespace that HeaderCode leaves open; changing the header's nesting needs the
                ' same change here.
                sbFooterCode.Append("        End Function" & vbNewLine)
                sbFooterCode.Append("    End Class" & vbNewLine)
                sbFooterCode.Append("End Namespace" & vbNewLine)

                '------------------------------------------
                ' Check if we should export sample file
                ' for easy editing
                ' Backup file
                '------------------------------------------
                If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V11\DisplayErrors.txt") Then
                    ' Written to Example.DynamicCode.Footer.vb under the same marker-file
                    ' condition as the header export, with write errors ignored in the same way,
                    ' so both examples appear when both properties are read while the marker
                    ' exists.
                    Dim SamplePath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\Code Snippets\Example.DynamicCode.Footer.vb"
                    Dim ExportOK As Boolean = False
                    '-----------------------------
                    ' try and open the backup file
                    '-----------------------------

                    Try
                        Dim tsd As New StreamWriter(SamplePath)
                        tsd.Write(sbFooterCode.ToString)
                        tsd.Close()
                        ExportOK = True
                    Catch ex As Exception
                    End Try
                End If

                Return sbFooterCode.ToString

            Else

                Return Nothing

            End If
        End Get

    End Property

    ''' <summary>
    ''' Maps an Act field data type to the " As Type" clause used in a generated property
    ''' declaration and in its setter parameter. The leading space lets the clause follow the
    ''' property's parentheses directly. For example, Currency gives " As Decimal", producing
    ''' Property Price()  As Decimal.
    ''' </summary>
    Public Shared Function GetAsString(ByVal FieldType As Act.Framework.Database.FieldDataType) As String
        '--------------------------------------------
        ' given a ACT field datatype from Act 7
        ' model. return the VB code to define
        ' that type in VB.net
        ' See: Act.Framework.Database.Fielddatatype
        '--------------------------------------------
        Try
            ' Any type not matched by a Case below keeps this default, so an unlisted data type
            ' yields a String property.
            Dim sConvertAs As String = " as String"
            ' Several data types share a clause: Date_And_Time, Date_, DateTime and Time_ all
            ' become DateTime, and Decimal, Currency and Float become Decimal. The mapping follows
            ' this list exactly, so String_ gives Object, and Floating_Point and Int_32_Bit give
            ' String.
            Select Case FieldType
                Case Database.FieldDataType.Date_And_Time
                    sConvertAs = " As DateTime"
                Case Database.FieldDataType.Decimal
                    sConvertAs = " As Decimal"
                Case Database.FieldDataType.Character
                    sConvertAs = " As String"
                Case Database.FieldDataType.Currency
                    sConvertAs = " As Decimal"
                Case Database.FieldDataType.Date_
                    sConvertAs = " As DateTime"
                Case Database.FieldDataType.DateTime
                    sConvertAs = " As DateTime"
                Case Database.FieldDataType.Float
                    sConvertAs = " As Decimal"
                Case Database.FieldDataType.Floating_Point
                    sConvertAs = " As String"
                Case Database.FieldDataType.Formula
                    sConvertAs = " As String"
                Case Database.FieldDataType.Guid_Record_ID
                    sConvertAs = " As String"
                Case CType(5, Database.FieldDataType)
                    sConvertAs = " As String"
                Case Database.FieldDataType.Integer_
                    sConvertAs = " As Integer"
                Case Database.FieldDataType.Int_32_Bit
                    sConvertAs = " As String"
                Case Database.FieldDataType.String_
                    sConvertAs = " As Object"
                Case Database.FieldDataType.Time_
                    sConvertAs = " As DateTime"
                Case Database.FieldDataType.Variable_Character
                    sConvertAs = " As String"
                Case Database.FieldDataType.Variable_Character_Fixed_Case
                    sConvertAs = " As String"
                Case Database.FieldDataType.Logical
                    ' Logical is the only type mapped to Boolean, and Integer_ the only one mapped
                    ' to Integer.
                    sConvertAs = " As Boolean"
            End Select
            ' The same clause is used for the setter parameter, so the getter and setter types of
            ' a generated property always match.
            Return sConvertAs
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    'Doc Purpose: Strips invalid character from a string.
    'parameters:
    '       TextString - String
    '       ReplacmentCharacter - String that replaces each invalid character.
    Public Shared Function StripInvalidCharacters(ByVal TextString As String, ByVal ReplacmentCharacter As String) As String
        '------------------------------------
        ' If there is no character then
        ' use Chr(0)
        '------------------------------------
        If (ReplacmentCharacter Is Nothing) = True Then
            ' A Nothing replacement becomes Chr(0), so each matched character is then replaced by
            ' a null character rather than removed; the class generators here pass an empty string
            ' instead, which removes them.
            ReplacmentCharacter = Chr(0)
        End If

        Dim sResult As String = String.Empty

        ' TextString is used directly, so a Nothing TextString fails at the first Replace.
        sResult = TextString

        '-----------------------------------------
        ' remove some common replacement 
        '-----------------------------------------
        sResult = sResult.Replace(" ", ReplacmentCharacter)
        ' Each listed character is replaced in turn. With an empty replacement, "Phone (Home)"
        ' loses the space and both parentheses and becomes "PhoneHome", and "E-mail 2." becomes
        ' "Email2".
        sResult = sResult.Replace("/", ReplacmentCharacter)
        sResult = sResult.Replace("\", ReplacmentCharacter)
        sResult = sResult.Replace(":", ReplacmentCharacter)
        sResult = sResult.Replace("?", ReplacmentCharacter)
        sResult = sResult.Replace("'", ReplacmentCharacter)
        sResult = sResult.Replace(">", ReplacmentCharacter)
        sResult = sResult.Replace("<", ReplacmentCharacter)
        sResult = sResult.Replace("|", ReplacmentCharacter)
        sResult = sResult.Replace("~", ReplacmentCharacter)
        sResult = sResult.Replace("!", ReplacmentCharacter)
        sResult = sResult.Replace("@", ReplacmentCharacter)
        sResult = sResult.Replace("#", ReplacmentCharacter)
        sResult = sResult.Replace("$", ReplacmentCharacter)
        sResult = sResult.Replace("%", ReplacmentCharacter)
        sResult = sResult.Replace("^", ReplacmentCharacter)
        sResult = sResult.Replace("&", ReplacmentCharacter)
        sResult = sResult.Replace("*", ReplacmentCharacter)
        sResult = sResult.Replace("(", ReplacmentCharacter)
        sResult = sResult.Replace(")", ReplacmentCharacter)
        sResult = sResult.Replace("+", ReplacmentCharacter)
        sResult = sResult.Replace("-", ReplacmentCharacter)
        sResult = sResult.Replace("`", ReplacmentCharacter)
        sResult = sResult.Replace("=", ReplacmentCharacter)
        sResult = sResult.Replace(",", ReplacmentCharacter)
        sResult = sResult.Replace(".", ReplacmentCharacter)
        sResult = sResult.Replace("|", ReplacmentCharacter)
        '---------------------------------
        ' Check the invalid chars
        ' and replace them with the
        ' replacement character
        '---------------------------------
        For Each c As Char In System.IO.Path.GetInvalidFileNameChars()
            ' After the fixed list, each character the platform reports as invalid in a file name,
            ' and then each one invalid in a path, is replaced as well, so the exact result
            ' depends on the operating system's lists.
            sResult = sResult.Replace(c, ReplacmentCharacter)
        Next c

        For Each c As Char In System.IO.Path.GetInvalidPathChars()
            sResult = sResult.Replace(c, ReplacmentCharacter)
        Next c

        ' Characters such as [, ], {, }, ; and _ are not in the fixed list; ToIdentifier removes
        ' all of them except the underscore.
        Return sResult

    End Function
    ''' <summary>
    ''' Finishes turning a stripped display name into a VB identifier. It removes [, ], {, } and ;
    ''' and prefixes an underscore when the text starts with a digit, since a VB identifier may not
    ''' start with one. For example, "2nd Phone" becomes "2ndPhone" after stripping and "_2ndPhone"
    ''' here; an empty string is returned unchanged.
    ''' </summary>
    Private Shared Function ToIdentifier(ByVal Name As String) As String
        Dim Result As String = Name.Replace("[", "").Replace("]", "").Replace("{", "").Replace("}", "").Replace(";", "")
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
        ' The comparison is on upper-case text because UsedNames holds upper-case entries; a third
        ' field named "Phone" is tried as Phone2, found taken, and gets Phone3.
        Do While UsedNames.Contains(Result.ToUpper)
            Suffix += 1
            Result = Name & Suffix.ToString
        Loop
        ' The chosen name is stored, not the original, so a later field whose name is literally
        ' "Phone2" finds PHONE2 taken and becomes Phone22.
        UsedNames.Add(Result.ToUpper)
        Return Result
    End Function

    ''' <summary>
    ''' The display name as text inside a generated string literal: each quote character the
    ''' compiler reads as a quote (straight or curly) becomes a single quote and each line break a
    ''' space, so the literal stays closed on its line.
    ''' </summary>
    Private Shared Function ToLiteralText(ByVal Text As String) As String
        For Each Quote As Char In New Char() {ChrW(34), ChrW(&H201C), ChrW(&H201D)}
            Text = Text.Replace(Quote, "'"c)
        Next
        ' The line breaks covered are carriage return, line feed, next line (&H85), line separator
        ' (&H2028) and paragraph separator (&H2029); a CR followed by an LF becomes two spaces.
        For Each LineBreak As Char In New Char() {ChrW(13), ChrW(10), ChrW(&H85), ChrW(&H2028), ChrW(&H2029)}
            Text = Text.Replace(LineBreak, " "c)
        Next
        Return Text
    End Function

    ''' <summary>
    ''' Builds the Opportunity wrapper class: a constructor storing the framework and the record,
    ''' fixed Save, Update, GetValue and SetValue members, lookup helpers and record properties,
    ''' then one property per descriptor from HostFramework.Opportunities.GetFieldDescriptors.
    ''' Unlike the other wrappers, it reaches several record members through CallByName, and its
    ''' SetValue picks a descriptor type when the generated code runs.
    ''' </summary>
    Public Shared Function OpportunityClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim sbTemp As New System.Text.StringBuilder("")
        ' HeaderCode inserts this class text inside DynamicClass, so it compiles as
        ' DynamicClass.Opportunity.
        sbTemp.Append("Public Class Opportunity" & vbNewLine)
        ' The private field shares the class's name, and the generated members refer to the
        ' wrapped record through it, as in Opportunity.Created below.
        sbTemp.Append("    Private Opportunity As Act.Framework.Opportunities.Opportunity" & vbNewLine)
        sbTemp.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)

        sbTemp.Append("    '---------------------------------" & vbNewLine)
        sbTemp.Append("    ' Required SDK constructor" & vbNewLine)
        sbTemp.Append("    '---------------------------------" & vbNewLine)


        ' The generated constructor takes the framework first and the record second, matching the
        ' New calls HeaderCode writes into DynamicMethod.
        sbTemp.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Opportunity As Act.Framework.Opportunities.Opportunity)" & vbNewLine)
        sbTemp.Append("        MyBase.New()" & vbNewLine)
        sbTemp.Append("        Me.Opportunity = Opportunity" & vbNewLine)
        sbTemp.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        '--------------------------------
        ' Add base methods
        '--------------------------------
        sbTemp.Append("    Public Sub Save()" & vbNewLine)
        ' Save and Update generate identical bodies: a late-bound CallByName to the record's
        ' Update method with a one-element argument array holding Nothing, so the call is resolved
        ' only when the generated code runs.
        sbTemp.Append("        Dim myArgs(0) As Object" & vbNewLine)
        sbTemp.Append("        myArgs(0) = Nothing" & vbNewLine)
        sbTemp.Append("        CallByName(Me.Opportunity, ""Update"", CallType.Method, myArgs)" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Public Sub Update()" & vbNewLine)
        sbTemp.Append("        Dim myArgs(0) As Object" & vbNewLine)
        sbTemp.Append("        myArgs(0) = Nothing" & vbNewLine)
        sbTemp.Append("        CallByName(Me.Opportunity, ""Update"", CallType.Method, myArgs)" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        ' GetValue finds the descriptor by column name on each call and reads the field from the
        ' wrapped record; the lookup returns Nothing for a column name it does not find.
        sbTemp.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        sbTemp.Append("        Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                    GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        Return OpportunityFieldDescriptor.GetValue(Me.Opportunity)" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)


        sbTemp.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        sbTemp.Append("    If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then" & vbNewLine)
        sbTemp.Append("        Dim OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                  GetOpportunityFieldDescriptorByColumnNameMutable(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        OpportunityFieldDescriptor.SetValue(Me.Opportunity, Value)" & vbNewLine)
        sbTemp.Append("    Else" & vbNewLine)
        sbTemp.Append("        Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                  GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        OpportunityFieldDescriptor.SetValue(Me.Opportunity, Value)" & vbNewLine)
        sbTemp.Append("    End If" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        ' Both lookup helpers scan the descriptors on each call and compare ColumnName without
        ' regard to case through ToUpper, so each GetValue or SetValue costs time in proportion to
        ' the number of fields; the first match wins.
        sbTemp.Append("    Private Function GetOpportunityFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor" & vbNewLine)
        sbTemp.Append("        '------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        ' Check all other fields in the GetOpportunityFieldDescriptors" & vbNewLine)
        sbTemp.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        sbTemp.Append("        '----------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        For Each cField1 As Act.Framework.Opportunities.OpportunityFieldDescriptor In HostFramework.Opportunities.GetOpportunityFieldDescriptors()" & vbNewLine)
        sbTemp.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        sbTemp.Append("                Return cField1" & vbNewLine)
        sbTemp.Append("                Exit For" & vbNewLine)
        sbTemp.Append("            End If" & vbNewLine)
        sbTemp.Append("        Next" & vbNewLine)
        sbTemp.Append("        Return Nothing" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)
        ' The mutable lookup iterates descriptors as Object, so ColumnName is read by late
        ' binding, and the matching object is returned as the declared
        ' MutableEntityFieldDescriptor type.
        sbTemp.Append("    Private Function GetOpportunityFieldDescriptorByColumnNameMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor" & vbNewLine)
        sbTemp.Append("        '------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        ' Check all other fields in the GetOpportunityFieldDescriptors" & vbNewLine)
        sbTemp.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        sbTemp.Append("        '----------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        For Each cField1 As object In HostFramework.Opportunities.GetFieldDescriptors()" & vbNewLine)
        sbTemp.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        sbTemp.Append("                Return cField1" & vbNewLine)
        sbTemp.Append("                Exit For" & vbNewLine)
        sbTemp.Append("            End If" & vbNewLine)
        sbTemp.Append("        Next" & vbNewLine)
        sbTemp.Append("        Return Nothing" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)

        ' The fixed record properties from here down read the wrapped record directly, except
        ' IsNew, which is fetched with CallByName.
        sbTemp.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Opportunity.Created" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Opportunity.ID.ToString()" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return CallByName(Me.Opportunity, ""IsNew"", CallType.Get)" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Opportunity.HasChanges" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)
        sbTemp.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Opportunity.LastEditor" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Opportunity.LastModified" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        ' SetRecordManager passes the user through a late-bound call to the record's
        ' SetRecordManager method.
        sbTemp.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        sbTemp.Append("                 Dim myArgs(0) As Object" & vbNewLine)
        sbTemp.Append("                 myArgs(0) = User" & vbNewLine)
        sbTemp.Append("                 CallByName(Me.Opportunity, ""SetRecordManager"", CallType.Method, myArgs)" & vbNewLine)
        sbTemp.Append("            End Sub" & vbNewLine)

        '-----------------------------------------
        ' Now Take Each FieldDescriptor
        ' and create accessors
        '-----------------------------------------
        Try

            ' The generated properties share the class with the fixed members above: Created,
            ' ID, IsNew, HasChanges, LastEditor, LastModified, Save, Update, GetValue,
            ' SetValue and SetRecordManager. A field whose display name strips to one of these
            ' names produces two members of one name, which the compiler rejects. Two fields
            ' that strip to the same text get distinct names through UniqueName.
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            ' Fields come from GetFieldDescriptors as DBFieldDescriptor, and their ACTFieldType is
            ' converted with CType to the FieldDataType that GetAsString takes; the other class
            ' generators pass their descriptor's ACTFieldType without a conversion.
            For Each cField As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                Dim sFieldName As String = cField.DisplayName
                ' The name is built in a fixed order: strip punctuation, apply ToIdentifier, check
                ' against the entity name, then apply UniqueName, so both the check and the
                ' uniqueness test see the final identifier text.
                sFieldName = ToIdentifier(StripInvalidCharacters(sFieldName, ""))
                ' A field whose identifier is "Opportunity", in any case, gets no property,
                ' because a member of that name would collide with the private Opportunity field;
                ' skipped fields are never added to UsedNames.
                If sFieldName.ToUpper <> "OPPORTUNITY" Then
                    sFieldName = UniqueName(sFieldName, UsedNames)


                    Dim sConvertAs As String = GetAsString(CType(cField.ACTFieldType, Act.Framework.Database.FieldDataType))

                    ' The display name is written inside a VB string literal, so each double
                    ' quote becomes a single quote and each line break a space to keep the
                    ' literal closed (ToLiteralText). For example,
                    ' Size "XL" gives the attribute text DisplayName =Size 'XL'.
                    sbTemp.Append(" <System.ComponentModel.Description(""" & "DisplayName =" & ToLiteralText(cField.DisplayName) & ".""" & ")> _" & vbNewLine)
                    ' The IIf yields "ReadOnly" or an empty string, so a writable field produces a
                    ' doubled space after Public, which the compiler ignores. For example, a
                    ' writable Character field shown as "Phone Ext." gives Public  Property
                    ' PhoneExt()  As String.
                    sbTemp.Append("    Public " & IIf(cField.IsReadOnly = True, "ReadOnly", "") & " Property " & sFieldName & "() " & sConvertAs & vbNewLine)
                    sbTemp.Append("        Get" & vbNewLine)
                    ' The getter and setter address the field by its database column name rather
                    ' than its display name, so renaming a field's display name changes the
                    ' property name but not which column it reads.
                    sbTemp.Append("            Return GetValue(""" & cField.ColumnName & """)" & vbNewLine)
                    sbTemp.Append("        End Get" & vbNewLine)
                    ' Read-only descriptors get no Set block, matching the ReadOnly keyword above;
                    ' a ReadOnly property with a setter would not compile.
                    If cField.IsReadOnly = False Then
                        sbTemp.Append("        Set(ByVal value " & sConvertAs & ")" & vbNewLine)
                        ' The setter hands the value to SetValue, which is where the
                        ' version-dependent choice of descriptor is made.
                        sbTemp.Append("             Me.SetValue(""" & cField.ColumnName & """, value)" & vbNewLine)
                        sbTemp.Append("        End Set" & vbNewLine)
                    End If
                    sbTemp.Append("    End Property" & vbNewLine)
                End If

            Next
        Catch ex As Exception
        End Try


        ' End Class is appended even when the field loop above stopped on an exception, since its
        ' Catch block ignores the exception.
        sbTemp.Append("End Class" & vbNewLine)

        Return sbTemp.ToString
    End Function

    ''' <summary>
    ''' Builds the GroupCurrent wrapper with the same layout as the Opportunity one, but it calls
    ''' the group record's members directly instead of through CallByName. It adds one property per
    ''' descriptor from GetGroupFieldDescriptors, and HeaderCode instantiates it as the local
    ''' Groupa.
    ''' </summary>
    Public Shared Function GroupClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim sbTemp As New System.Text.StringBuilder("")
        ' The class and its private field are both named GroupCurrent, while the entity-name check
        ' below looks for "GROUP".
        sbTemp.Append("Public Class GroupCurrent" & vbNewLine)
        sbTemp.Append("    Private GroupCurrent As Act.Framework.Groups.Group" & vbNewLine)
        sbTemp.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)

        sbTemp.Append("    '---------------------------------" & vbNewLine)
        sbTemp.Append("    ' Required SDK constructor" & vbNewLine)
        sbTemp.Append("    '---------------------------------" & vbNewLine)

        sbTemp.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal GroupCurrent As Act.Framework.Groups.Group)" & vbNewLine)
        sbTemp.Append("        MyBase.New()" & vbNewLine)
        sbTemp.Append("        Me.GroupCurrent = GroupCurrent" & vbNewLine)
        sbTemp.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        '--------------------------------
        ' Add base methods
        '--------------------------------
        sbTemp.Append("    Public Sub Save()" & vbNewLine)
        ' Save and Update both call the group's Update directly.
        sbTemp.Append("        Me.GroupCurrent.Update()" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Public Sub Update()" & vbNewLine)
        sbTemp.Append("        Me.GroupCurrent.Update()" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        ' GetValue and SetValue resolve the column through GetGroupFieldDescriptorByColumnName,
        ' which reads the same GetGroupFieldDescriptors source as the property loop, so while the
        ' field set is unchanged, a generated property's column is found there.
        sbTemp.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        sbTemp.Append("        Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                    GetGroupFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        Return GroupFieldDescriptor.GetValue(Me.GroupCurrent)" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)

        sbTemp.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        sbTemp.Append("        Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                  GetGroupFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        GroupFieldDescriptor.SetValue(Me.GroupCurrent, Value)" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Private Function GetGroupFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Groups.GroupFieldDescriptor" & vbNewLine)
        sbTemp.Append("        '------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        ' Check all other fields in the GetGroupFieldDescriptors" & vbNewLine)
        sbTemp.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        sbTemp.Append("        '----------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        For Each cField1 As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors()" & vbNewLine)
        sbTemp.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        sbTemp.Append("                Return cField1" & vbNewLine)
        sbTemp.Append("                Exit For" & vbNewLine)
        sbTemp.Append("            End If" & vbNewLine)
        sbTemp.Append("        Next" & vbNewLine)
        sbTemp.Append("        Return Nothing" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return GroupCurrent.Created" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return GroupCurrent.ID.ToString()" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        ' Group, Company and Contact read IsNew directly from the record, where the Opportunity
        ' wrapper uses CallByName.
        sbTemp.Append("                    Return GroupCurrent.IsNew" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return GroupCurrent.HasChanges" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)
        sbTemp.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return GroupCurrent.LastEditor" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return GroupCurrent.LastModified" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        ' Unlike in the Opportunity wrapper, SetRecordManager here is an early-bound call on the
        ' group record.
        sbTemp.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        sbTemp.Append("                GroupCurrent.SetRecordManager(User)" & vbNewLine)
        sbTemp.Append("            End Sub" & vbNewLine)

        '-----------------------------------------
        ' Now Take Each FieldDescriptor
        ' and create accessors
        '-----------------------------------------
        Try

            ' UsedNames is local to this generator, so a Group property may share a name with a
            ' property in another wrapper class; names only have to differ within GroupCurrent.
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each cField As Act.Framework.Groups.GroupFieldDescriptor In HostFramework.Groups.GetGroupFieldDescriptors
                Dim sFieldName As String = cField.DisplayName
                sFieldName = ToIdentifier(StripInvalidCharacters(sFieldName, ""))
                ' A field whose identifier is "Group", in any case, is skipped and reserves no
                ' name in UsedNames.
                If sFieldName.ToUpper <> "GROUP" Then
                    sFieldName = UniqueName(sFieldName, UsedNames)


                    Dim sConvertAs As String = GetAsString(cField.ACTFieldType)
                    ' The description attribute carries the original display name through
                    ' ToLiteralText and ends with a line continuation, which attaches the
                    ' attribute to the Property line that follows.
                    sbTemp.Append(" <System.ComponentModel.Description(""" & "DisplayName =" & ToLiteralText(cField.DisplayName) & ".""" & ")> _" & vbNewLine)
                    sbTemp.Append("    Public " & IIf(cField.IsReadOnly = True, "ReadOnly", "") & " Property " & sFieldName & "() " & sConvertAs & vbNewLine)
                    sbTemp.Append("        Get" & vbNewLine)
                    sbTemp.Append("            Return GetValue(""" & cField.ColumnName & """)" & vbNewLine)
                    sbTemp.Append("        End Get" & vbNewLine)
                    If cField.IsReadOnly = False Then
                        sbTemp.Append("        Set(ByVal value " & sConvertAs & ")" & vbNewLine)
                        sbTemp.Append("             Me.SetValue(""" & cField.ColumnName & """, value)" & vbNewLine)
                        sbTemp.Append("        End Set" & vbNewLine)
                    End If
                    sbTemp.Append("    End Property" & vbNewLine)
                End If

            Next
        Catch ex As Exception
        End Try


        ' As in the other generators, End Class follows whatever properties were appended before
        ' any exception.
        sbTemp.Append("End Class" & vbNewLine)

        Return sbTemp.ToString
    End Function

    ''' <summary>
    ''' Builds the Company wrapper with the same constructor, Save and Update, GetValue and
    ''' SetValue, lookup helper and record properties as GroupCurrent, followed by one property per
    ''' descriptor from GetCompanyFieldDescriptors.
    ''' </summary>
    Public Shared Function CompanyClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim sbTemp As New System.Text.StringBuilder("")
        sbTemp.Append("Public Class Company" & vbNewLine)
        sbTemp.Append("    Private Company As Act.Framework.Companies.Company" & vbNewLine)
        sbTemp.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)

        sbTemp.Append("    '---------------------------------" & vbNewLine)
        sbTemp.Append("    ' Required SDK constructor" & vbNewLine)
        sbTemp.Append("    '---------------------------------" & vbNewLine)

        sbTemp.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Company As Act.Framework.Companies.Company)" & vbNewLine)
        sbTemp.Append("        MyBase.New()" & vbNewLine)
        sbTemp.Append("        Me.Company = Company" & vbNewLine)
        sbTemp.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        '--------------------------------
        ' Add base methods
        '--------------------------------
        sbTemp.Append("    Public Sub Save()" & vbNewLine)
        sbTemp.Append("        Me.Company.Update()" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Public Sub Update()" & vbNewLine)
        sbTemp.Append("        Me.Company.Update()" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        sbTemp.Append("        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                    GetCompanyFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        Return CompanyFieldDescriptor.GetValue(Me.Company)" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)

        sbTemp.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        sbTemp.Append("        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                  GetCompanyFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        CompanyFieldDescriptor.SetValue(Me.Company, Value)" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Private Function GetCompanyFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Companies.CompanyFieldDescriptor" & vbNewLine)
        sbTemp.Append("        '------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        ' Check all other fields in the GetCompanyFieldDescriptors" & vbNewLine)
        sbTemp.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        sbTemp.Append("        '----------------------------------------------------------------" & vbNewLine)
        ' The lookup scans GetCompanyFieldDescriptors on each GetValue and SetValue and returns
        ' the first descriptor whose ColumnName matches without regard to case.
        sbTemp.Append("        For Each cField1 As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors()" & vbNewLine)
        sbTemp.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        sbTemp.Append("                Return cField1" & vbNewLine)
        sbTemp.Append("                Exit For" & vbNewLine)
        sbTemp.Append("            End If" & vbNewLine)
        sbTemp.Append("        Next" & vbNewLine)
        sbTemp.Append("        Return Nothing" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Company.Created" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Company.ID.ToString()" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Company.IsNew" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Company.HasChanges" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)
        sbTemp.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Company.LastEditor" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Company.LastModified" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        sbTemp.Append("                Company.SetRecordManager(User)" & vbNewLine)
        sbTemp.Append("            End Sub" & vbNewLine)

        '-----------------------------------------
        ' Now Take Each FieldDescriptor
        ' and create accessors
        '-----------------------------------------
        Try

            ' Only UniqueName fills this list; the fixed members written above are never added to
            ' it.
            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each cField As Act.Framework.Companies.CompanyFieldDescriptor In HostFramework.Companies.GetCompanyFieldDescriptors
                Dim sFieldName As String = cField.DisplayName
                sFieldName = ToIdentifier(StripInvalidCharacters(sFieldName, ""))
                ' Fields whose identifier is "Company" are skipped, since the class's private
                ' field already has that name.
                If sFieldName.ToUpper <> "COMPANY" Then
                    sFieldName = UniqueName(sFieldName, UsedNames)


                    ' The descriptor's ACTFieldType is passed to GetAsString without conversion.
                    Dim sConvertAs As String = GetAsString(cField.ACTFieldType)

                    sbTemp.Append(" <System.ComponentModel.Description(""" & "DisplayName =" & ToLiteralText(cField.DisplayName) & ".""" & ")> _" & vbNewLine)
                    sbTemp.Append("    Public " & IIf(cField.IsReadOnly = True, "ReadOnly", "") & " Property " & sFieldName & "() " & sConvertAs & vbNewLine)
                    sbTemp.Append("        Get" & vbNewLine)
                    sbTemp.Append("            Return GetValue(""" & cField.ColumnName & """)" & vbNewLine)
                    sbTemp.Append("        End Get" & vbNewLine)
                    If cField.IsReadOnly = False Then
                        sbTemp.Append("        Set(ByVal value " & sConvertAs & ")" & vbNewLine)
                        sbTemp.Append("             Me.SetValue(""" & cField.ColumnName & """, value)" & vbNewLine)
                        sbTemp.Append("        End Set" & vbNewLine)
                    End If
                    sbTemp.Append("    End Property" & vbNewLine)
                End If

            Next
        Catch ex As Exception
        End Try


        sbTemp.Append("End Class" & vbNewLine)

        Return sbTemp.ToString
    End Function

    ''' <summary>
    ''' Builds the Contact wrapper. Besides the members it shares with the Company wrapper, it adds
    ''' CompanyID, ContactType, FullName and SetCompanyLink, followed by one property per descriptor
    ''' from GetContactFieldDescriptors.
    ''' </summary>
    Public Shared Function ContactClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim sbTemp As New System.Text.StringBuilder("")
        sbTemp.Append("Public Class Contact" & vbNewLine)
        sbTemp.Append("    Private Contact As Act.Framework.Contacts.Contact" & vbNewLine)
        sbTemp.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)

        sbTemp.Append("    '---------------------------------" & vbNewLine)
        sbTemp.Append("    ' Required SDK constructor" & vbNewLine)
        sbTemp.Append("    '---------------------------------" & vbNewLine)

        sbTemp.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Contact As Act.Framework.Contacts.Contact)" & vbNewLine)
        sbTemp.Append("        MyBase.New()" & vbNewLine)
        sbTemp.Append("        Me.Contact = Contact" & vbNewLine)
        sbTemp.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        '--------------------------------
        ' Add base methods
        '--------------------------------
        sbTemp.Append("    Public Sub Save()" & vbNewLine)
        sbTemp.Append("        Me.Contact.Update()" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Public Sub Update()" & vbNewLine)
        sbTemp.Append("        Me.Contact.Update()" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Public Function GetValue(ByVal FieldName As String) As Object" & vbNewLine)
        sbTemp.Append("        Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                    GetContactFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        Return ContactFieldDescriptor.GetValue(Me.Contact)" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)

        sbTemp.Append("    Public Sub SetValue(ByVal FieldName As String, ByVal Value As Object)" & vbNewLine)
        sbTemp.Append("        Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = _" & vbNewLine)
        sbTemp.Append("                  GetContactFieldDescriptorByColumnName(Me.HostFramework, FieldName)" & vbNewLine)
        sbTemp.Append("        ContactFieldDescriptor.SetValue(Me.Contact, Value)" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        sbTemp.Append("    Private Function GetContactFieldDescriptorByColumnName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sColumnName As String) As Act.Framework.Contacts.ContactFieldDescriptor" & vbNewLine)
        sbTemp.Append("        '------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        ' Check all other fields in the GetContactFieldDescriptors" & vbNewLine)
        sbTemp.Append("        ' And return the One where sDisplayName = cField1.DisplayName" & vbNewLine)
        sbTemp.Append("        '----------------------------------------------------------------" & vbNewLine)
        sbTemp.Append("        For Each cField1 As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors()" & vbNewLine)
        sbTemp.Append("            If sColumnName.ToUpper = cField1.ColumnName.ToUpper Then" & vbNewLine)
        sbTemp.Append("                Return cField1" & vbNewLine)
        sbTemp.Append("                Exit For" & vbNewLine)
        sbTemp.Append("            End If" & vbNewLine)
        sbTemp.Append("        Next" & vbNewLine)
        sbTemp.Append("        Return Nothing" & vbNewLine)
        sbTemp.Append("    End Function" & vbNewLine)

        ' CompanyID and ContactType are exposed as text through ToString, so code using them
        ' receives strings rather than the record's own types.
        sbTemp.Append("             Public ReadOnly Property CompanyID() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.CompanyID.ToString" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("             Public ReadOnly Property ContactType() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.ContactType.ToString()" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property Created() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.Created" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property FullName() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.FullName" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property ID() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.ID.ToString()" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property IsNew() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.IsNew" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property HasChanges() As Boolean" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.HasChanges" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)
        sbTemp.Append("            Public ReadOnly Property LastEditor() As String" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.LastEditor" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public ReadOnly Property LastModified() As DateTime" & vbNewLine)
        sbTemp.Append("                Get" & vbNewLine)
        sbTemp.Append("                    Return Contact.LastModified" & vbNewLine)
        sbTemp.Append("                End Get" & vbNewLine)
        sbTemp.Append("            End Property" & vbNewLine)

        sbTemp.Append("            Public Sub SetRecordManager(ByVal User As Act.Framework.Users.User)" & vbNewLine)
        sbTemp.Append("                Contact.SetRecordManager(User)" & vbNewLine)
        sbTemp.Append("            End Sub" & vbNewLine)

        ' SetCompanyLink takes an Act.Framework.Companies.Company, the framework record type, not
        ' the DynamicClass.Company wrapper.
        sbTemp.Append("            Public Sub SetCompanyLink(ByVal Company As Act.Framework.Companies.Company)" & vbNewLine)
        sbTemp.Append("                Contact.SetCompanyLink(Company)" & vbNewLine)
        sbTemp.Append("            End Sub" & vbNewLine)

        '-----------------------------------------
        ' Now Take Each FieldDescriptor
        ' and create accessors
        '-----------------------------------------
        Try

            Dim UsedNames As New System.Collections.Generic.List(Of String)
            For Each cField As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
                Dim sFieldName As String
                sFieldName = cField.DisplayName
                sFieldName = ToIdentifier(StripInvalidCharacters(sFieldName, ""))
                ' Fields whose identifier is "Contact" are skipped, which keeps the private
                ' Contact field's name free.
                If sFieldName.ToUpper <> "CONTACT" Then
                    sFieldName = UniqueName(sFieldName, UsedNames)

                    Dim sConvertAs As String = GetAsString(cField.ACTFieldType)
                    ' A display name spread over two lines, Line1 followed by CR LF and Line2,
                    ' appears in the attribute as "Line1  Line2" with two spaces.
                    sbTemp.Append(" <System.ComponentModel.Description(""" & "DisplayName =" & ToLiteralText(cField.DisplayName) & ".""" & ")> _" & vbNewLine)
                    sbTemp.Append("    Public " & IIf(cField.IsReadOnly = True, "ReadOnly", "") & " Property " & sFieldName & "() " & sConvertAs & vbNewLine)
                    sbTemp.Append("        Get" & vbNewLine)
                    sbTemp.Append("            Return GetValue(""" & cField.ColumnName & """)" & vbNewLine)
                    sbTemp.Append("        End Get" & vbNewLine)
                    If cField.IsReadOnly = False Then
                        sbTemp.Append("        Set(ByVal value " & sConvertAs & ")" & vbNewLine)
                        sbTemp.Append("             Me.SetValue(""" & cField.ColumnName & """, value)" & vbNewLine)
                        sbTemp.Append("        End Set" & vbNewLine)
                    End If
                    sbTemp.Append("    End Property" & vbNewLine)
                End If

            Next
        Catch ex As Exception
        End Try


        sbTemp.Append("End Class" & vbNewLine)

        Return sbTemp.ToString
    End Function

    ''' <summary>
    ''' Builds the Activity wrapper, which, unlike the other four, has no field properties and no
    ''' GetValue or SetValue: only the constructor and two Create overloads.
    ''' </summary>
    Public Shared Function ActivityClassCode(ByVal HostFramework As Act.Framework.ActFramework) As String
        Dim sbTemp As New System.Text.StringBuilder("")
        sbTemp.Append("Public Class Activity" & vbNewLine)
        sbTemp.Append("    Private Activity As Act.Framework.Activities.Activity" & vbNewLine)
        sbTemp.Append("    Private HostFramework As Act.Framework.ActFramework" & vbNewLine)

        sbTemp.Append("    '---------------------------------" & vbNewLine)
        sbTemp.Append("    ' Required SDK constructor" & vbNewLine)
        sbTemp.Append("    '---------------------------------" & vbNewLine)

        sbTemp.Append("    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity)" & vbNewLine)
        sbTemp.Append("        MyBase.New()" & vbNewLine)
        sbTemp.Append("        Me.Activity = Activity" & vbNewLine)
        sbTemp.Append("        Me.HostFramework = HostFramework" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        '-------------------------
        ' Add a create method to the class that will default to a
        ' meeting. The user can overload this code to make it define better
        ' custom activities. To do this they can create an object type based on
        ' activity like "Lead"
        '-------------------------
        sbTemp.Append("    Public Sub Create()" & vbNewLine)
        ' The parameterless Create passes the activity type name "Meeting" to the overload below.
        sbTemp.Append("     me.Create(""Meeting"")" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)

        '-------------------------
        ' Overloaded method for creating an activity
        ' with custom type for example
        ' Lead, Call, Meeting etc
        '--------------------------
        sbTemp.Append("    Public Sub Create(byval ActivityType as String)" & vbNewLine)
        ' Create looks the activity type up by name, creates a new activity through the framework
        ' and saves it with Update at once. The new activity is not stored in the wrapper, so
        ' Me.Activity stays the record given to the constructor.
        sbTemp.Append("        me.HostFramework.Activities.CreateActivity(Me.HostFramework.Activities.GetActivityType(ActivityType)).Update()" & vbNewLine)
        sbTemp.Append("    End Sub" & vbNewLine)
        ' The Activity class is closed here directly, since no descriptor loop follows.
        sbTemp.Append("End Class" & vbNewLine)
        Return sbTemp.ToString
    End Function
End Class
