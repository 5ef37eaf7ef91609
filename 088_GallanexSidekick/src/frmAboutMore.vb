Imports System.Reflection
Public Class frmAboutMore
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub AboutFormMore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myAssembly As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly()
        ' Get the copyright property for this app.
        Dim myCopyright As AssemblyCopyrightAttribute = CType(Attribute.GetCustomAttribute(myAssembly, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)

        ' Get the other attributes
        Dim myDescription = CType(Attribute.GetCustomAttribute(myAssembly, GetType(AssemblyDescriptionAttribute)), AssemblyDescriptionAttribute)

        lblCopyright.Text = "Copyright © 2010 Example Software"
        ' Stores the target on the label's first link; linkVB_LinkClicked later reads it back from
        ' e.Link.LinkData and passes it to Process.Start.
        linkVB.Links(0).LinkData = "http://www.examplesoftware.example/"

        ' Display what components are being used by this app
        Dim [assembly] As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim assemblies As AssemblyName() = [assembly].GetReferencedAssemblies()

        For Each asm As AssemblyName In assemblies
            ' Add the name of the assembly to the listview
            Dim vi As ListViewItem = listComponents.Items.Add(asm.Name)

            ' The relative path resolves against the current working directory, so a DLL named
            ' after the reference is found only there; when found, its file version is shown,
            ' otherwise the version recorded in the reference itself.
            If System.IO.File.Exists(asm.Name & ".dll") Then
                vi.SubItems.Add(FileVersionInfo.GetVersionInfo(asm.Name & ".dll").FileVersion.ToString())
            Else
                ' Add the version to the listview info
                vi.SubItems.Add(asm.Version.ToString())
            End If
        Next
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub butInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butInfo.Click
        ' Runs the System Information utility
        Try
            ' The empty Catch means a missing or blocked utility produces no message at all.
            System.Diagnostics.Process.Start("MSInfo32.exe")
        Catch
        End Try
    End Sub

    Private Sub linkCompany_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start(CStr(e.Link.LinkData))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Opens whatever LinkData was set on load.
    ''' </summary>
    Private Sub linkVB_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkVB.LinkClicked
        Try
            System.Diagnostics.Process.Start(CStr(e.Link.LinkData))
        Catch
        End Try
    End Sub
End Class
