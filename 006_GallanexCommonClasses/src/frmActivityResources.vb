' Lets the user pick activity resources from a checked list of every resource the host framework
' knows. The constructor fills the list with resource names, pre-checking each one whose name
' appears in the collection passed in. GetResourceCollection later maps the checked names back to
' the framework's resource objects. Resources are matched by Name throughout, not by object
' identity.
#Region " Imports "

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Components
Imports Gallanex.Common.Utilities
Imports System.ComponentModel

#End Region

Public Class frmActivityResources

    Private Activity As Act.Framework.Activities.Activity
    Private ActivityTemplate As Act.Framework.Activities.ActivityTemplate
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication

    Public Function GetResourceCollection() As Act.Framework.ActivityResources.ActivityResourceCollection
        Dim ResourceCollection As New ActivityResourceCollection()
        'FindCheckedItems and add to ACTivityResoucesCollection
        Dim itm As Object
        ' Checked items are plain name strings, so each is resolved by searching the framework's
        ' resources for the first one with that name; a name with no match is skipped.
        For Each itm In CheckedListBoxGallanex1.CheckedItems
            Dim Resouceitm As ActivityResource
            For Each Resouceitm In HostFramework.ActivityResources.GetResources
                If Resouceitm.Name = itm.ToString Then
                    ResourceCollection.Add(Resouceitm)
                    Exit For
                End If
            Next
        Next
        Return ResourceCollection
    End Function
    Public Sub New(ByVal hostApplication As Act.UI.ActApplication, ByVal hostFramework As Act.Framework.ActFramework, ByVal ResourceCollection As Act.Framework.ActivityResources.ActivityResourceCollection)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = hostFramework
        Me.HostApplication = hostApplication
        ' Must follow the HostFramework assignment, because PopuplateResources reads it.
        PopuplateResources(ResourceCollection)
    End Sub

    Private Sub PopuplateResources(ByVal ResourceCollection As Act.Framework.ActivityResources.ActivityResourceCollection)
        Try
            For Each [lib] As ActivityResource In HostFramework.ActivityResources.GetResources()
                Dim doesCollectionContainkey As Boolean = False
                ' Any name match marks the resource as selected, so a resource is pre-checked if
                ' the incoming collection holds at least one resource with the same name.
                For Each librit As ActivityResource In ResourceCollection
                    If librit.Name = [lib].Name Then
                        doesCollectionContainkey = True
                    End If
                Next
                CheckedListBoxGallanex1.Items.Add([lib].Name, doesCollectionContainkey)
            Next
            CheckedListBoxGallanex1.DisplayMember = "Name"
        Catch ex As Exception
            ' Any exception is logged rather than rethrown, so the list keeps only the names added
            ' before the failure.
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub


End Class
