' Runs code from a managed plugin assembly on a click outside the designer. Button_Click resolves
' the file from DllFileName under the Plugins folder of the start-up path or as given, checks that
' DllClass and DllMethod are non-empty, loads the assembly with Assembly.LoadFrom, creates an
' instance of the named type and invokes the named public method with the owning form. A missing
' file, class name, method name, type or method stops the click with a message box, while
' exceptions from loading, creating or invoking are logged under "RunCode". ButtonText keeps the
' Text caption and its own backing string in step, and the host and entity properties are stores
' the click does not read. A Friend class named after the file is a bare Component that owns and
' disposes a components container.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.SubEntities
Imports Act.Framework.Records
Imports DevExpress.Utils
Imports System.ComponentModel
Imports DevExpress.XtraSpellChecker
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports Act.Framework.Database
Imports Act.UI
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Permissions

Namespace CustomControls
''' <summary>
''' Button that loads a managed assembly, creates an instance of DllClass and calls DllMethod with
''' the owning form. It inherits Button directly rather than ButtonGallanex.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonDynamicDLLGallanex
    Inherits Windows.Forms.Button

    Private Declare Auto Function LoadLibrary Lib "kernel32" _
        (ByVal LibFilePath As String) As Integer
    Private Declare Function GetProcAddress Lib "kernel32" _
       (ByVal ModuleHandle As Integer, ByVal ProcName As String) As Integer
    Private Declare Function FreeLibrary Lib "kernel32" (ByVal ModuleHandle As Integer) As Integer
    '---The function prototype for the DllRegisterServer/Unregister functions---
    Private Delegate Function DllSelfRegister() As Integer
    <UnmanagedFunctionPointer(CallingConvention.Cdecl)> _
    Private Delegate Function RunCustomCode(ByVal form As frmSubEntityItemEditGallanex) As Boolean

#Region "Private Members"
    ''' <summary>
    ''' With these defaults a click first probes Plugins\myCode.dll under the start-up path, then
    ''' looks up type myClass and method myMethod.
    ''' </summary>
    Private _DllFileName As String = "myCode"
    Private _DllClass As String = "myClass"
    Private _DllMethod As String = "myMethod"
   
    Private _tooltip As String = String.Empty
    Private _buttontext As String = String.Empty
    ''' <summary>
    ''' Host and entity fields are only stored through their properties; the click path does not
    ''' read them.
    ''' </summary>
    Private _HostApplication As ActApplication
    Private _HostFramework As ActFramework
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap

#End Region

#Region "Public Accesors"
   
    ''' <summary>
    ''' Hidden from the property grid, so only code assigns it.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(value As ActFramework)
            Me._HostFramework = value
        End Set
    End Property
    Public Property HostApplication As ActApplication
        Get
            Return Me._HostApplication
        End Get
        Set(value As ActApplication)
            Me._HostApplication = value
        End Set
    End Property

    ''' <summary>
    ''' Resolved in Button_Click against the Plugins folder first. A full path picked with
    ''' FileNameEditor, such as D:\Code\a.dll, makes the first two probes look for
    ''' StartupPath\Plugins\D:\Code\a.dll, which File.Exists reports as missing, so only the third
    ''' probe finds it.
    ''' </summary>
    <Browsable(True)> _
    <Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(UITypeEditor))> _
    <Category("Custom")> _
   <Description("The name of the DLL to load. The DLL can be in the Plugins folder. Example 'mydll.dll'" & vbCr & "TECH NOTE: reqwuires a reference to Gallanex.Common.Classes.DLL")> Property DllFileName As String
        Get
            Return Me._DllFileName
        End Get
        Set(value As String)
            Me._DllFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Assembly.GetType needs the namespace-qualified type name, as in the example; a bare class
    ''' name inside a namespace is not found.
    ''' </summary>
    <Browsable(True)> _
    <Category("Custom")> _
    <Description("The name of the class to invoke in the DLL. Example: GallanexAddons.AfterDatabaseLock.SDKExample")> Property DllClass As String
        Get
            Return Me._DllClass
        End Get
        Set(value As String)
            Me._DllClass = value
        End Set
    End Property

    ''' <summary>
    ''' The method must be public for GetMethod to see it; because an instance is created first,
    ''' both Shared and instance methods can be invoked.
    ''' </summary>
    <Browsable(True)> _
    <Category("Custom")> _
    <Description("The name of the method to invoke in the class. Example: RunCustomCode" & vbCr & "Method Example: Public Shared Function RunCustomCode(ByVal form As Gallanex.Common.Classes.frmSubEntityItemEditGallanex) As Boolean")> Property DllMethod As String
        Get
            Return Me._DllMethod
        End Get
        Set(value As String)
            Me._DllMethod = value
        End Set
    End Property

 
    <Browsable(True)> _
    <Category("Custom")> _
    <Description("The text on the button.")> Property ButtonText As String
        Get
            ' Reading while nothing has been stored overwrites Text with the default, so the first
            ' read replaces the constructor's "DynamicDLL" caption.
            If Me._buttontext = String.Empty Then
                Me.Text = "Run Custom Code"
                Return "Run Custom Code"
            Else
                Return Me._buttontext
            End If
        End Get
        Set(value As String)
            ' Empty input is ignored, so once a caption is set it cannot be returned to the
            ' default through this setter.
            If value <> String.Empty Then
                Me.Text = value
                Me._buttontext = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared without As, so its type is Object; it always returns "Text".
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Stores the text and repaints; no ToolTip component is attached here.
    ''' </summary>
    <Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "New Class and Methods"
    ''' <summary>
    ''' DialogResult.None keeps a click from closing a modal form. Text is set directly, so
    ''' _buttontext stays empty until ButtonText is assigned.
    ''' </summary>
    Public Sub New()
        Me.UseVisualStyleBackColor = True
        Me.DialogResult = Windows.Forms.DialogResult.None
        Me.Text = "DynamicDLL"
        Me.Width = 140
        Me.Height = 30
    End Sub

#End Region

#Region "Private Members"

#End Region

#Region "Private Methods"
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Skipped in the designer. Each guard exits early, so the assembly is only loaded once a file
    ''' exists and both names are non-empty.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        If Not Me.DesignMode Then
            Try


                ' Probe order: Plugins\name.dll, Plugins\name, then name as given. For DllFileName
                ' "mydll.dll" the first probe looks for Plugins\mydll.dll.dll and fails, and the
                ' second finds Plugins\mydll.dll; an empty name fails all three, since File.Exists
                ' returns False for an empty string or a folder.
                Dim filename As String = String.Empty
                If File.Exists(Application.StartupPath & "\Plugins\" & DllFileName & ".dll") Then
                    filename = Application.StartupPath & "\Plugins\" & DllFileName & ".dll"
                ElseIf File.Exists(Application.StartupPath & "\Plugins\" & DllFileName) Then
                    filename = Application.StartupPath & "\Plugins\" & DllFileName
                ElseIf File.Exists(DllFileName) Then
                    filename = DllFileName
                Else
                    ' The message lists only the first probed path, even when DllFileName already
                    ' ends in .dll or is a full path.
                    MessageBox.Show("Missing : " & vbCr & Application.StartupPath & "\Plugins\" & DllFileName & ".dll" & vbCr & vbCr & "Invoke custom code in a Dynamic Link Libraries (DLLs) built using Microsoft Visual Studio.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Checked after the file probe, so a missing file is reported before an empty
                ' class or method name.
                If DllClass = String.Empty Then
                    MessageBox.Show("Please enter the name of the class in the DLL.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If DllMethod = String.Empty Then
                    MessageBox.Show("Please enter the name of the method in the class in the DLL.", "Button", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' ---load assembly---
                Dim asm As Assembly = Assembly.LoadFrom(filename)
                ' ---get class name
                Dim objType As Type = asm.[GetType](DllClass)
                ' Assembly.GetType(String) returns Nothing rather than throwing when the name is
                ' unknown, which this check relies on. The assembly loaded by LoadFrom stays
                ' loaded for the rest of the process, and a later click with the same path gets
                ' the same assembly.
                If objType Is Nothing Then
                    MessageBox.Show("Class not found: " & vbCr & DllClass, "DynamicDll", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' Activator.CreateInstance needs a public parameterless constructor; an abstract
                ' type or one without such a constructor throws here, and the error is logged.
                Dim tmp As Object
                ' ---create an instance for the Test class---
                tmp = Activator.CreateInstance(objType)

                ' ---get method name invocation---
                If tmp.GetType().GetMethod(DllMethod) Is Nothing Then
                    ' GetMethod sees public methods only, so a private or Friend method also ends
                    ' here.
                    MessageBox.Show("Method not found: " & vbCr & DllMethod, "DynamicDll", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If


                ' GetMethod looks up public methods by name only and throws if the name is
                ' overloaded. The method must accept a single frmSubEntityItemEditGallanex
                ' argument.
                Dim MethodToRun As MethodInfo = tmp.GetType().GetMethod(DllMethod)
                ' If the owning form is not a frmSubEntityItemEditGallanex, CType throws and the
                ' error is logged. The method's return value is discarded.
                MethodToRun.Invoke(tmp, New Object() {CType(Me.FindForm, frmSubEntityItemEditGallanex)})
            Catch ex As Exception
                ' Exceptions thrown inside the plugin method arrive wrapped in a
                ' TargetInvocationException, with the original as its InnerException.
                Utilities.LogError.Write(ex, "RunCode")
            End Try
        End If
    End Sub
#End Region

#Region "Entity"

    ''' <summary>
    ''' Stores the name only; EntityDescriptor is not derived from it.
    ''' </summary>
    <Category("ACT!")> _
    <Browsable(True)> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the buttons built on ButtonGallanex, this button's click does not read the binding
    ''' source.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws while EntityDescriptor is Nothing, since DisplayName is read without a check.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

#End Region


End Class
End Namespace

''' <summary>
''' Outside the CustomControls namespace; a plain Component named after the file, whose only state
''' is the components container.
''' </summary>
Friend Class ButtonInvokeDLLGallanex
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Created in InitializeComponent and released in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
