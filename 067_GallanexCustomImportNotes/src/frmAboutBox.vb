' Shows an About dialog whose caption and labels are filled from assembly metadata read through
' reflection, and opens the notes import wizard from a button. The form keeps the host application
' and framework handed to its constructor, and the wizard button later passes the host application
' to a modal frmImportNotes. The load handler pulls every displayed value from
' SDKExample.AssemblyInfo. The AssemblyInfo class reads those values from the assembly that
' defines SDKExample.
Imports System
Imports System.Reflection
Imports System.Diagnostics
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.ImportEngine


Public NotInheritable Class frmAboutBox

    Private HostFramework As ActFramework
    Private HostApplication As ActApplication

    ''' <summary>
    ''' Runs InitializeComponent first so the designer controls exist, then stores both host objects
    ''' in fields for the button handlers to use later.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
    End Sub

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If any property read throws, the error is logged under "frmAboutBox:Load" and the labels
        ' not yet set keep their designer text.
        Try
            ' An empty title falls back to the assembly's short name, so a blank title attribute
            ' still gives a caption such as "About MyAssembly".
            If SDKExample.AssemblyInfo.Title <> "" Then
                Me.Text = String.Format("About {0}", SDKExample.AssemblyInfo.Title)
            Else
                Me.Text = String.Format("About {0}", SDKExample.AssemblyInfo.AsmName)
            End If
            Me.lblTitle.Text = SDKExample.AssemblyInfo.Product
            Me.lblVersion.Text = String.Format("Version {0}", SDKExample.AssemblyInfo.Version.ToString)
            Me.lblCopyright.Text = String.Format("Copyright {0}", SDKExample.AssemblyInfo.Copyright.ToString)
            Me.lblCompany.Text = String.Format("Created by: {0}", SDKExample.AssemblyInfo.Company.ToString)
            Me.TextBoxDescription.Text = SDKExample.AssemblyInfo.Description

        Catch ex As Exception
            LogError.Write(ex, "frmAboutBox:Load")
        End Try
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub uiBtnImportWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnImportWizard.Click
        ' The wizard is shown modally, and the Using block disposes it once ShowDialog returns.
        Using frm As New frmImportNotes(Me.HostApplication)
            frm.ShowDialog()
        End Using
    End Sub
End Class

''' <summary>
''' Exposes identity and attribute values of the assembly containing SDKExample, captured once as
''' myType in the constructor.
''' </summary>
Public Class AssemblyInfo

    Private myType As Type
    Public Sub New()
        myType = GetType(SDKExample)
    End Sub

    Public ReadOnly Property FileVersion() As String
        Get

            ' Unlike the other properties, this resolves the assembly from the runtime type of
            ' SDKExample.AssemblyInfo rather than from myType. It reads the Win32 file version
            ' resource from that file on disk.
            Dim fvi As System.Diagnostics.FileVersionInfo = FileVersionInfo.GetVersionInfo( _
            SDKExample.AssemblyInfo.GetType.Assembly.Location)

            Return fvi.FileVersion.ToString

        End Get
    End Property
    ' Get the assembly name
    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name.ToString
        End Get
    End Property

    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName.FullName.ToString
        End Get
    End Property

    ' Get the assembly CodeBase (installation path)
    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property
    ' Get the assembly CopyRight Attribute setting
    Public ReadOnly Property Copyright() As String
        Get
            ' GetCustomAttributes with inherit False returns only attributes applied directly to
            ' the assembly. Taking element 0 requires the attribute to be present; an empty array
            ' makes the index throw. The Company, Description, Product and Title properties repeat
            ' this pattern.
            Dim attributeType As Type = GetType(AssemblyCopyrightAttribute)
            Dim attributes As Object() = _
              myType.Assembly.GetCustomAttributes(attributeType, False)

            Dim attr As AssemblyCopyrightAttribute = CType( _
                attributes(0), AssemblyCopyrightAttribute)

            Return attr.Copyright
        End Get
    End Property

    ' Get the assembly Company Attribute setting
    Public ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = GetType(AssemblyCompanyAttribute)
            Dim attributes As Object() = _
              myType.Assembly.GetCustomAttributes(attributeType, False)

            Dim attr As AssemblyCompanyAttribute = CType( _
                attributes(0), AssemblyCompanyAttribute)

            Return attr.Company
        End Get
    End Property

    ' Get the assembly Description Attribute setting
    Public ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = GetType(AssemblyDescriptionAttribute)
            Dim attributes As Object() = _
              myType.Assembly.GetCustomAttributes(attributeType, False)

            Dim attr As AssemblyDescriptionAttribute = CType( _
                attributes(0), AssemblyDescriptionAttribute)

            Return attr.Description
        End Get
    End Property

    ' Get the assembly Product Attribute setting
    Public ReadOnly Property Product() As String
        Get
            Dim attributeType As Type = GetType(AssemblyProductAttribute)
            Dim attributes As Object() = _
              myType.Assembly.GetCustomAttributes(attributeType, False)

            Dim attr As AssemblyProductAttribute = CType( _
                attributes(0), AssemblyProductAttribute)

            Return attr.Product
        End Get
    End Property

    ' Get the assembly Title Attribute setting
    Public ReadOnly Property Title() As String
        Get
            Dim attributeType As Type = GetType(AssemblyTitleAttribute)
            Dim attributes As Object() = _
                myType.Assembly.GetCustomAttributes(attributeType, False)
            Dim attr As AssemblyTitleAttribute = CType( _
                attributes(0), AssemblyTitleAttribute)
            Return attr.Title
        End Get
    End Property

    ' Get the assembly Version setting
    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName.Version.ToString
        End Get
    End Property
End Class
