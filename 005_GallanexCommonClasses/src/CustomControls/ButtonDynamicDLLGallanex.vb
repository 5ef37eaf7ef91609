' A WinForms button that, when clicked at run time, loads a plugin assembly named by DllFileName.
' It creates an instance of the class named by DllClass and calls the public method named by
' DllMethod, passing the form that hosts the button. The three names are set in the designer and
' are read only at click time, so any change takes effect on the next click. Missing input is
' reported in a message box and the click stops there, while exceptions are written to the error
' log. The Act-related properties further down are plain storage for the hosting form, and the
' click path never reads them.
Option Explicit On
Option Strict On
Imports Act.UI
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Design

Namespace CustomControls
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))>
    Public Class ButtonDynamicDLLGallanex
        Inherits Button

        ''' <summary>
        ''' Default base name of the plugin file. The click handler appends .dll when it probes the
        ''' Plugins folder, so 'myCode' first resolves to Plugins\myCode.dll under the startup path.
        ''' </summary>
        Private _DllFileName As String = "myCode"
        ''' <summary>
        ''' Looked up with Assembly.GetType, which needs the namespace-qualified name, as in
        ''' 'Namespace.Class'. The match is case-sensitive.
        ''' </summary>
        Private _DllClass As String = "myClass"

        ''' <summary>
        ''' Stored exactly as entered. The value can be a bare name, a name ending in .dll, or a
        ''' full path, matching the three probes in Button_Click. A path picked through
        ''' FileNameEditor is absolute, so the two Plugins probes miss and the third probe uses the
        ''' path as given.
        ''' </summary>
        <Category("Custom"),
        Browsable(True),
         Description("The name of the DLL to load. The DLL can be in the Plugins folder. Example 'mydll.dll'" & vbCr &
            "TECH NOTE: reqwuires a reference to Gallanex.Common.Classes.DLL"),
       Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(UITypeEditor))>
        Public Property DllFileName As String
            Get
                Return _DllFileName
            End Get
            Set(ByVal value As String)
                _DllFileName = value
            End Set
        End Property

        ''' <summary>
        ''' The name of the class to invoke in the DLL. 
        ''' </summary>
        <Category("Custom"),
        Browsable(True),
         Description("The name of the class to invoke in the DLL. Example: GallanexAddons.AfterDatabaseLock.SDKExample")>
        Public Property DllClass As String
            Set(ByVal value As String)
                _DllClass = value
            End Set
            Get
                Return _DllClass
            End Get

        End Property

        ''' <summary>
        ''' Resolved with Type.GetMethod(name), which sees only public methods. If the class
        ''' overloads this name, GetMethod throws an ambiguity exception, and the click handler logs
        ''' it.
        ''' </summary>
        Private _DllMethod As String = "myMethod"

        <Category("Custom"),
               Browsable(True),
                Description("The name of the method to invoke in the class. Example: RunCustomCode" & vbCr &
                    "Method Example: Public Shared Function RunCustomCode(ByVal form As Gallanex.Common.Classes.frmSubEntityItemEditGallanex) As Boolean")>
        Public Property DllMethod As String
            Set(ByVal value As String)
                _DllMethod = value
            End Set
            Get
                Return _DllMethod
            End Get

        End Property

        ''' <summary>
        ''' While nothing has been stored, the getter returns 'Run Custom Code' and also writes that
        ''' text onto the button. The setter ignores an empty string, so once text is set it cannot
        ''' be cleared back to the fallback.
        ''' </summary>
        <Browsable(True),
         Description("The text on the button."),
          Category("Custom")>
        Public Property ButtonText() As String


            Get
                If _buttontext = String.Empty Then
                    Me.Text = "Run Custom Code"
                    Return "Run Custom Code"
                Else
                    Return _buttontext
                End If

            End Get
            Set(ByVal value As String)
                If Not value = String.Empty Then
                    Me.Text = value
                    _buttontext = value
                End If

            End Set
        End Property


        ''' <summary>
        ''' Names 'Text' as the control property that holds this control's value.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' The text is only stored here. Setting it also repaints the control.
        ''' </summary>
        <Browsable(True)>
        Public Property Tooltip() As String


            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        Private _tooltip As String = String.Empty
        Private _buttontext As String = String.Empty

        ''' <summary>
        ''' DialogResult None keeps a click from closing a modal parent form. The initial Text
        ''' 'DynamicDLL' stays until ButtonText is read or set.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.UseVisualStyleBackColor = True
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = "DynamicDLL"
            Me.Width = 140
            Me.Height = 30
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged

            Try


            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Sub


        ''' <summary>
        ''' Does nothing in the designer, so clicking while laying out a form loads nothing. The
        ''' checks run in a fixed order: file, class name, method name, type, then method. The first
        ''' check that fails shows a message and returns before anything is invoked.
        ''' </summary>
        Private Sub Button_Click(sender As Object, e As EventArgs) Handles Me.Click
            If Me.DesignMode = False Then
                Try


                    Dim dllPath As String = String.Empty
                    ' Probe order is Plugins\<name>.dll, then Plugins\<name>, then <name> as
                    ' given, which may be absolute or relative to the current directory. For
                    ' example, 'mydll.dll' first tries Plugins\mydll.dll.dll, which fails, and
                    ' then matches Plugins\mydll.dll.
                    If File.Exists(Application.StartupPath & "\Plugins\" & DllFileName & ".dll") Then
                        dllPath = Application.StartupPath & "\Plugins\" & DllFileName & ".dll"
                    ElseIf File.Exists(Application.StartupPath & "\Plugins\" & DllFileName) Then
                        dllPath = Application.StartupPath & "\Plugins\" & DllFileName
                    ElseIf File.Exists(DllFileName) Then
                        dllPath = DllFileName
                    Else
                        ' Only the first probed path appears in the message, although all three
                        ' probes were tried.
                        MessageBox.Show("Missing : " & vbCr & Application.StartupPath & "\Plugins\" & DllFileName & ".dll" & vbCr & vbCr &
                                        "Invoke custom code in a Dynamic Link Libraries (DLLs) built using Microsoft Visual Studio.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Return
                    End If

                    ' The class and method names are checked only after a file is found, so a
                    ' missing file is reported ahead of empty names.
                    If DllClass = String.Empty Then
                        MessageBox.Show("Please enter the name of the class in the DLL.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                    If DllMethod = String.Empty Then
                        MessageBox.Show("Please enter the name of the method in the class in the DLL.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    ' LoadFrom on the same path returns the assembly already loaded, so repeated
                    ' clicks reuse it rather than reading the file again.
                    Dim assemTest As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(dllPath)

                    ' Returns Nothing instead of throwing when no type has this exact name, which
                    ' leads to the message below.
                    Dim typeTest As Type = assemTest.GetType(DllClass)

                    If typeTest Is Nothing Then
                        MessageBox.Show("Class not found: " & vbCr & DllClass, "DynamicDll", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    ' An instance is created even if the target method is Shared, so the class
                    ' needs a public parameterless constructor. Without one, CreateInstance throws
                    ' and the exception is logged.
                    Dim myInstance As Object = Activator.CreateInstance(typeTest)
                    If myInstance.GetType().GetMethod(DllMethod) Is Nothing Then
                        MessageBox.Show("Method not found: " & vbCr & DllMethod, "DynamicDll", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    ' The single argument is the hosting form cast to
                    ' frmSubEntityItemEditGallanex, and the method's return value is discarded. If
                    ' the button sits on another kind of form, the cast throws
                    ' InvalidCastException. If the button has no form, Nothing is passed.
                    myInstance.GetType().GetMethod(DllMethod).Invoke(myInstance, New Object() {CType(Me.FindForm, frmSubEntityItemEditGallanex)})

                Catch ex As System.Exception
                    ' Failures in loading, in construction, or inside the invoked method (wrapped
                    ' by Invoke) all end here. They are logged under the tag 'RunCode' and are not
                    ' shown to the user.
                    Utilities.LogError.Write(ex, "RunCode")

                End Try
            End If
        End Sub

#Region "DLL"
        Private Declare Auto Function LoadLibrary Lib "kernel32" (ByVal LibFilePath As String) As Integer

        Private Declare Function GetProcAddress Lib "kernel32" (ByVal ModuleHandle As Integer,
             ByVal ProcName As String) As Integer

        Private Declare Function FreeLibrary Lib "kernel32" (ByVal ModuleHandle As Integer) As Integer

        Private Delegate Function DllSelfRegister() As Integer
        <UnmanagedFunctionPointer(CallingConvention.Cdecl)>
        Private Delegate Function RunCustomCode(ByVal form As frmSubEntityItemEditGallanex) As Boolean

#End Region

#Region "ACT"

        Private _HostApplication As Act.UI.ActApplication
        <Browsable(False)>
        Public Property HostFramework() As Act.Framework.ActFramework

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing


        ''' <summary>
        ''' Host reference set by the hosting form. Nothing in this class reads it.
        ''' </summary>
        Property HostApplication() As ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As ActApplication)
                _HostApplication = value
            End Set
        End Property
        Private _EntityName As String = String.Empty


        ''' <summary>
        ''' The type converter offers the property grid a list of table names, and the chosen name
        ''' is stored as a plain string.
        ''' </summary>
        <Category("ACT!"), Browsable(True),
         TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String

            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

        <Browsable(True)>
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property
        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property

        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value

            End Set
        End Property


        ''' <summary>
        ''' Reads through EntityDescriptor, so that property must be set before this one is read.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get

        End Property

#Region "Icon"
        Private _EntityIcon As Icon

        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityBitMap As Bitmap

        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property


#End Region

#End Region

    End Class

End Namespace
