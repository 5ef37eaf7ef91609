Public Class frmAboutBox
    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        MyBase.New()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' An empty Title falls back to AsmName for the window caption.
        If SDKExample.AssemblyInfo.Title <> "" Then
            Me.Text = String.Format("About {0}", SDKExample.AssemblyInfo.Title)
        Else
            Me.Text = String.Format("About {0}", SDKExample.AssemblyInfo.AsmName)
        End If
        ' These labels replace the placeholder texts set in the designer, so the window shows the
        ' assembly's own details.
        Me.lblTitle.Text = SDKExample.AssemblyInfo.Product
        Me.lblVersion.Text = String.Format("Version {0}", SDKExample.AssemblyInfo.Version.ToString)
        Me.lblCopyright.Text = String.Format("Copyright {0}", SDKExample.AssemblyInfo.Copyright.ToString)
        Me.lblCompany.Text = String.Format("Created by: {0}", SDKExample.AssemblyInfo.Company.ToString)
    End Sub

End Class
