' Turns a button into a run-time action that either creates an activity for the contacts of the
' record it is bound to, or compiles and runs a code snippet typed in by the user. The activity
' type, regarding text, start anchor, time, offset and length are properties edited in the
' designer. The click handler reads these properties to build the start and end times.
' HostApplication, HostFramework, EntityName and EntityBindingSource must be set before a click,
' because the handler and the field lookups reach the current record through them. Regarding text
' is merged with record values by replacing bracketed field names, each one looked up through
' getValueofCurrentRecord. Errors raised during a click are shown to the user and are not thrown
' on.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.UI

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Imports Gallanex.Common.Classes._ComponentEditors
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities

Namespace CustomControls

  ''' <summary>
  ''' Shows the standard Button icon in the toolbox; everything added to ButtonGallanex comes from
  ''' the properties below and the Click handler.
  ''' </summary>
  <ToolboxBitmap(GetType(Button))>
  Public Class ButtonActivityGallanex
    Inherits ButtonGallanex

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty

    Private _CodeSnippet As String = String.Empty
    Private _Script As String = String.Empty
    Private _AddressFields As String = String.Empty

    ''' <summary>
    ''' The Click handler reads both host references directly, so they must be assigned before the
    ''' button is clicked at run time.
    ''' </summary>
    Private _HostApplication As ActApplication
    Private _HostFramework As ActFramework

    'Activity Properties
    Private _Activity_Type As String = "Call"
    Private _Activity_Extended As Boolean = False
    Private _Activity_Regarding As String = ""
    ''' <summary>
    ''' Holds either one of the keywords Today, Tomorrow, Next Week, Next Month, Next Quarter or
    ''' Next Year, or the name of a field on the current record whose value gives the start date.
    ''' </summary>
    Private _Activity_AnchorField As String = "Today"
    ''' <summary>
    ''' This text is added to the short date string and then parsed, so it must be a time that the
    ''' current culture can read.
    ''' </summary>
    Private _Activity_AnchorTime As String = "9:00am"
    Private _Activity_AnchorOffset As Integer = 0
    ''' <summary>
    ''' Sets the activity length: EndTime is StartTime plus this many minutes.
    ''' </summary>
    Private _Activity_AnchorMinutes As Integer = 15
    ''' <summary>
    ''' Compared exactly with Calendar Days; any other text sends the day count to
    ''' DateString.GetBusinessDays instead of AddDays.
    ''' </summary>
    Private _Activity_AnchorOffsetType As String = "Calendar Days"

    Private _RunDesignerWizard As Boolean = True

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Public Property RunDesignerWizard As Boolean
      Get
        Return _RunDesignerWizard
      End Get
      Set(value As Boolean)
        _RunDesignerWizard = value
      End Set
    End Property

    ''' <summary>
    ''' Returns a fixed name that sits beside RunDesignerWizard; neither one is read inside this
    ''' class.
    ''' </summary>
    Public ReadOnly Property RunDesignerWizardName As String
      Get
        Return "EditorActivityType"
      End Get
    End Property

    <Browsable(False)>
    Public Property HostFramework As ActFramework
      Get
        Return _HostFramework
      End Get
      Set(value As ActFramework)
        _HostFramework = value
      End Set
    End Property

    Public Property HostApplication As ActApplication
      Get
        Return _HostApplication
      End Get
      Set(value As ActApplication)
        _HostApplication = value
      End Set
    End Property

    <Category("Button")>
    <Browsable(False)>
    <Description("Set the ACT! field ")>
    <TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField As String
      Get
        Return _ACTField
      End Get
      Set(value As String)
        _ACTField = value
      End Set
    End Property

    <Category("ACT!")>
    <Browsable(True)>
    <Description("The users and/or teams which have privileges to this feild")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity As String
      Get
        Return _ACTSecurity
      End Get
      Set(value As String)
        _ACTSecurity = value
      End Set
    End Property

#Region " Button Properties "

    <Category("Custom")>
    <Browsable(True)>
    <Description("Open the code editor.")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTCodeSnippet As String
      Get
        Return _CodeSnippet
      End Get
      Set(value As String)
        _CodeSnippet = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Modify the script.")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Script As String
      Get
        Return _Script
      End Get
      Set(value As String)
        _Script = value
      End Set
    End Property

#End Region

#Region " Activity Properties "

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity type ")>
    <DefaultValue("Call")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_Type As String
      Get
        Return _Activity_Type
      End Get
      Set(value As String)
        _Activity_Type = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity extended values ")>
    <DefaultValue(False)>
    Public Property Activity_Extended As Boolean
      Get
        Return _Activity_Extended
      End Get
      Set(value As Boolean)
        _Activity_Extended = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity regarding value ")>
    <DefaultValue("Call")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_Regarding As String
      Get
        Return _Activity_Regarding
      End Get
      Set(value As String)
        _Activity_Regarding = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity start date ")>
    <DefaultValue("Today")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorField As String
      Get
        Return _Activity_AnchorField
      End Get
      Set(value As String)
        _Activity_AnchorField = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity start time ")>
    <DefaultValue("9:00am")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorTime As String
      Get
        Return _Activity_AnchorTime
      End Get
      Set(value As String)
        _Activity_AnchorTime = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity start date offset ")>
    <DefaultValue(0)>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorOffset As Integer
      Get
        Return _Activity_AnchorOffset
      End Get
      Set(value As Integer)
        _Activity_AnchorOffset = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity minutes ")>
    <DefaultValue(0)>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorMinutes As Integer
      Get
        Return _Activity_AnchorMinutes
      End Get
      Set(value As Integer)
        _Activity_AnchorMinutes = value
      End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Set the activity start date offset type ")>
    <DefaultValue("")>
    <Editor(GetType(myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Activity_AnchorOffsetType As String
      Get
        Return _Activity_AnchorOffsetType
      End Get
      Set(value As String)
        _Activity_AnchorOffsetType = value
      End Set
    End Property

#End Region

    <Browsable(False)>
    <Description("Address fields to map.")>
    Public Property ACTAddressFields() As String
      Get
        Return _AddressFields
      End Get
      Set(value As String)
        _AddressFields = value
      End Set
    End Property

    <Browsable(False)>
    <Description("Is this Bindable ")>
    Public Property ACTBindable As Boolean
      Get
        ' The getter returns False whatever was set; the setter only stores the value in
        ' _ACTBindable.
        Return False
      End Get
      Set(value As Boolean)
        _ACTBindable = value
      End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName As Object
      Get
        ' A constant: the name of the property that holds the button's value.
        Return "Text"
      End Get
    End Property

    <Browsable(False)>
    Public Property isEnabled As Boolean
      Get
        Return _isEnabled
      End Get
      Set(value As Boolean)
        'When the control has been turned off manually it forces the control to be turned off
        _isEnabled = value
        ' Turning the control off copies the parent's back colour, so Parent must be set; turning
        ' it on always sets white, not the colour it had before.
        If value = False Then
          Me.BackColor = Parent.BackColor
        Else
          Me.BackColor = Color.White
        End If
        ' Asks for a repaint so the new colour shows at once.
        Me.Invalidate()
      End Set
    End Property

    <Browsable(False)>
    Public Property isVisible As Boolean
      Get
        Return _isVisible
      End Get
      Set(value As Boolean)
        'When the control has been turned off manually it forces the control to be turned off
        _isVisible = value
        ' Only stores the flag and repaints; this setter does not change the Visible property.
        Me.Invalidate()
      End Set
    End Property

    <Browsable(False)>
    Public Property Tooltip As String
      Get
        Return _tooltip
      End Get
      Set(value As String)
        _tooltip = value
        Me.Invalidate()
      End Set
    End Property

    ''' <summary>
    ''' Gives a new button its default caption and a 140 by 30 size. The snippet starts empty, so a
    ''' click creates an activity until code is entered.
    ''' </summary>
    Sub New()
      Me.UseVisualStyleBackColor = True
      Me.DialogResult = System.Windows.Forms.DialogResult.None
      Me.Text = "Create Activity"
      Me.Width = 140
      Me.Height = 30
      ACTCodeSnippet = ""
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles Me.Click
      ' At design time a click only selects the control in the designer, so no activity is created
      ' and no code runs.
      If Me.DesignMode = True Then Exit Sub
      Try
        ' An empty snippet means activity mode; any snippet text switches the button to running
        ' code instead.
        If ACTCodeSnippet = "" Then
          If Activity_Extended = False Then
            ' Non-extended mode passes only the activity type, looked up by name, and the contacts
            ' of the current record; none of the anchor, time or regarding settings are used.
            Dim ObjType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(Activity_Type)
            ' GetContacts is called late-bound on the current row, so the bound object must have
            ' that method and return something that can be cast to ContactList.
            Activities.CreateActivity(HostApplication, HostFramework, ObjType, CType(EntityBindingSource.Current.GetContacts(Nothing), Act.Framework.Contacts.ContactList))
          Else
            Dim ObjType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(Activity_Type)
            Dim entity As Act.Framework.Contacts.ContactList = CType(EntityBindingSource.Current.GetContacts(Nothing), Act.Framework.Contacts.ContactList)

            ' Starts at today's date. Each keyword below adds a fixed day count plus
            ' Activity_AnchorOffset; for example, Next Week with offset 2 in Calendar Days gives
            ' today plus 9 days.
            Dim FixDate As Date = Now.Date
            Select Case Activity_AnchorField
              ' Today ignores both the offset and the offset type.
              Case "Today"
                FixDate = Now.Date
              Case "Tomorrow"
                If Activity_AnchorOffsetType = "Calendar Days" Then
                  FixDate = Now.Date.AddDays(1 + Activity_AnchorOffset)
                Else
                  FixDate = DateString.GetBusinessDays(Now.Date, 1 + Activity_AnchorOffset)
                End If
              Case "Next Week"
                If Activity_AnchorOffsetType = "Calendar Days" Then
                  FixDate = Now.Date.AddDays(7 + Activity_AnchorOffset)
                Else
                  FixDate = DateString.GetBusinessDays(Now.Date, 7 + Activity_AnchorOffset)
                End If
              ' Next Month and Next Quarter add fixed counts of 30 and 90 days, not calendar
              ' months.
              Case "Next Month"
                If Activity_AnchorOffsetType = "Calendar Days" Then
                  FixDate = Now.Date.AddDays(30 + Activity_AnchorOffset)
                Else
                  FixDate = DateString.GetBusinessDays(Now.Date, 30 + Activity_AnchorOffset)
                End If
              Case "Next Quarter"
                If Activity_AnchorOffsetType = "Calendar Days" Then
                  FixDate = Now.Date.AddDays(90 + Activity_AnchorOffset)
                Else
                  FixDate = DateString.GetBusinessDays(Now.Date, 90 + Activity_AnchorOffset)
                End If
              Case "Next Year"
                If Activity_AnchorOffsetType = "Calendar Days" Then
                  ' Next Year adds 364 days, so in Calendar Days mode it lands one day before the
                  ' same date next year, or two days before if a 29 February falls in between.
                  FixDate = Now.Date.AddDays(364 + Activity_AnchorOffset)
                Else
                  FixDate = DateString.GetBusinessDays(Now.Date, 364 + Activity_AnchorOffset)
                End If
              Case Else
                'Must be a field
                Dim FixDate2 As Date = CDate(Me.getValueofCurrentRecord(Activity_AnchorField))
                ' Nothing for a Date means its default value, so a field holding the default date
                ' falls back to today.
                If FixDate2 = Nothing Then FixDate2 = Now.Date
                If Activity_AnchorOffsetType = "Calendar Days" Then
                  ' Only the offset is added here, with no base count; for example, a field date
                  ' with offset 3 gives the date three days later.
                  FixDate = FixDate2.AddDays(Activity_AnchorOffset)
                Else
                  FixDate = DateString.GetBusinessDays(FixDate2, Activity_AnchorOffset)
                End If
            End Select

            ' Joins date and time as text, for example the short date plus " 9:00am", and parses
            ' it with the current culture.
            Dim StartTime As DateTime = Convert.ToDateTime(FixDate.ToShortDateString & " " & Activity_AnchorTime)
            ' Parses the same text again and adds Activity_AnchorMinutes, so with the default
            ' settings the activity lasts 15 minutes.
            Dim EndTime As DateTime = Convert.ToDateTime(FixDate.ToShortDateString & " " & Activity_AnchorTime).AddMinutes(Activity_AnchorMinutes)

            ' Bracketed field names in the regarding text are replaced by values from the current
            ' record.
            Dim strRegarding As String = MergeStringUsingBrackets(Activity_Regarding, "[", "]", EntityBindingSource.Current)
            Dim strDetails As String = String.Empty
            Dim strCategory As String = String.Empty
            Dim Color As Color = Color.White
            Dim isPrivate As Boolean = False
            Dim seriesCount As Integer = 0
            ' Details, category, colour, privacy and series count are fixed defaults; only the
            ' type, times, contacts and regarding text come from the properties.
            Dim upEditStyle As Activities.EditStyle = Activities.EditStyle.ACT

            ' Opens the activity in Add mode with the values worked out above.
            Activities.NewActivity(HostApplication, HostFramework, GallanexEnumorators.EntityDataMode.Add, ObjType, StartTime, EndTime, entity, strRegarding, strDetails, strCategory, Color, isPrivate, seriesCount, upEditStyle, Nothing, Nothing)
          End If
        Else
          ' Preferences are read from a folder under the user's documents, together with the
          ' workgroup path and the current database.
          Dim outputFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"
          Dim ImpPreferences As New Preferences_Impact(outputFolder, HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
          ' Only the exact value C# picks the C# compiler; any other value runs the snippet as VB.
          If ImpPreferences.GetValue("MathFormula.Language") = "C#" Then
            'C#
            If ACTCodeSnippet.ToString <> "" Then
              Dim RunCode2 = New CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
              ' The C# path gets the form at run time and also gets the EntityManager; the VB path
              ' below gets the form in its constructor and no manager.
              RunCode2.CompileAndRunCode("C#", ACTCodeSnippet.ToString, Me.FindForm, EntityBindingSource.Current, EntityManager)
            End If
          Else
            'VB
            Dim RunCode2 = New CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)
            RunCode2.CompileAndRunCode("VB", ACTCodeSnippet.ToString, Me.FindForm, EntityBindingSource.Current)
          End If
        End If
      Catch ex As Exception
        ' Failures to load an assembly or find a file get their own error dialog, shown topmost
        ' and modal over the host application.
        If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
          Using windowErrorDialog As New frmErrorVB(ex, "uibtnTest_Click")
          windowErrorDialog.TopMost = True
          windowErrorDialog.ShowDialog(Me.HostApplication)
          End Using
        Else
          'General Error message
          If ex.InnerException IsNot Nothing Then
            ' Shows the inner exception's message before the outer one, with a blank line between
            ' them.
            MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Else
            MessageBox.Show(ex.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
          End If
        End If
      End Try
    End Sub

#Region " Custom Functions "

    ''' <summary>
    ''' Returns the text with each LeftBracket...RightBracket token replaced by the named field's
    ''' value, which getValueofCurrentRecord reads from EntityBindingSource.Current.
    ''' </summary>
    Public Function MergeStringUsingBrackets(RawTextString As String, LeftBracket As String, RightBracket As String, CustomRecord As Object) As String
      Try
        Dim NewTextString As String = RawTextString
        ' The loop ends when no "[" is left, or when a "[" has no "]" after it. If any step
        ' throws, the error is logged and an empty string is returned, not the partly merged text.
        Do Until NewTextString.IndexOf(LeftBracket) = -1
          Dim i As Integer = -1
          Dim j As Integer = -1
          i = NewTextString.IndexOf(LeftBracket)
          j = NewTextString.IndexOf(RightBracket, i + LeftBracket.Length)
          If i <> -1 And j <> -1 Then
            ' With one-character brackets the length is j - i - 1, so "[Company] call" gives i =
            ' 0, j = 8 and the substring (1, 7) "Company". The "]" is searched for after the "[",
            ' so a "]" earlier in the text does not end the token.
            Dim FieldName As String = NewTextString.Substring(i + LeftBracket.Length, j - i - RightBracket.Length)
            Dim RecordValue As String = String.Empty
            ' A field that cannot be resolved gives an empty string, so its token is removed. A
            ' field whose value is Nothing makes ToString throw, and then the whole merge returns
            ' an empty string.
            RecordValue = getValueofCurrentRecord(FieldName).ToString
            'Replace
            NewTextString = NewTextString.Replace(LeftBracket + FieldName + RightBracket, RecordValue)
          Else
            Exit Do
          End If
        Loop
        Return NewTextString
      Catch ex As System.Exception
        LogError.Write(ex, "MergeStringUsingBrackets")
      End Try
      Return String.Empty
    End Function

    Private Function getValueofCurrentRecord(fldName As String) As Object
      Try
        ' Looks up the descriptor by EntityName on every call; if none is found, the function
        ' falls through and returns an empty string.
        Dim dmsCustomEntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName)
        If dmsCustomEntityDescriptor IsNot Nothing Then
          Dim CustomSubEntityManager1 As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(dmsCustomEntityDescriptor)
          ' Finds the field from the given text with GetFieldDescriptorByANYString; if that
          ' returns Nothing, the GetValue call throws and the error is logged.
          Dim field As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(fldName, CustomSubEntityManager1)
          ' Reads the value from whichever row the binding source currently points at, so the
          ' result follows navigation of that source.
          Return field.GetValue(EntityBindingSource.Current)
        End If
      Catch ex As System.Exception
        LogError.Write(ex, "getValueofCurrentRecord")
      End Try
      ' Both a failure and a missing descriptor give String.Empty, never Nothing.
      Return String.Empty
    End Function

#End Region

    ''' <summary>
    ''' The name used to find the custom entity descriptor for field lookups.
    ''' </summary>
    Private _EntityName As String = String.Empty

    <Browsable(True)>
    <Category("ACT!")>
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    Public Property EntityName As String
      Get
        Return _EntityName
      End Get
      Set(value As String)
        _EntityName = value
      End Set
    End Property

    Private _EntityDescriptor As CustomEntityDescriptor
    <Browsable(True)>
    Public Property EntityDescriptor As CustomEntityDescriptor
      Get
        Return _EntityDescriptor
      End Get
      Set(value As CustomEntityDescriptor)
        _EntityDescriptor = value
      End Set
    End Property

    ''' <summary>
    ''' Passed to the C# snippet compiler on click; field lookups do not use it, because they fetch
    ''' their own manager.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
      Get
        Return _EntityManager
      End Get
      Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
        _EntityManager = value
      End Set
    End Property

    ''' <summary>
    ''' Supplies the current record for contacts, regarding merges, field values and snippets, so it
    ''' must be set before a click.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    <Browsable(False)>
    Public Property EntityBindingSource As BindingSource
      Get
        Return _EntityBindingSource
      End Get
      Set(value As BindingSource)
        _EntityBindingSource = value
      End Set
    End Property

    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
      Get
        Return _EntityList
      End Get
      Set(value As CustomEntityList(Of CustomSubEntityGallanex))
        _EntityList = value
      End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName As String
      Get
        ' Reads the descriptor directly, so EntityDescriptor must be assigned before this property
        ' is read.
        Return EntityDescriptor.DisplayName
      End Get
    End Property

    Private _EntityIcon As System.Drawing.Icon
    <Browsable(False)>
    Public Property EntityIcon As System.Drawing.Icon
      Get
        Return _EntityIcon
      End Get
      Set(value As System.Drawing.Icon)
        _EntityIcon = value
      End Set
    End Property

    Private _EntityBitMap As Drawing.Bitmap
    <Browsable(False)>
    Public Property EntityBitMap As Drawing.Bitmap
      Get
        Return _EntityBitMap
      End Get
      Set(value As Drawing.Bitmap)
        _EntityBitMap = value
      End Set
    End Property

  End Class
End Namespace
