' Fills and reacts to the settings controls of a tab indicator preferences form for four record
' kinds: contacts, companies, groups and opportunities. It also supplies two classes that report
' assembly metadata. The query checklists are built from files in the workgroup's Queries folder,
' and each file's checked state comes from the current settings row of its kind. The checkbox
' handlers enable dependent controls and keep each kind's row Status flag true while either its
' icon option or its count option is on. AssemblyInfo and AssemblyInfoEx read names, versions and
' attribute text by reflection, mostly from the assembly that defines TabIndicators.
Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Act.Framework
Imports Act.UI
Imports System.Windows.Forms

Partial Public NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

#Region "Queries"

    ''' <summary>
    ''' Clears and rebuilds the group query checklist on each call, so it can be rerun after the
    ''' settings row changes. CurrentDataRowGroup must already be the row being edited, because
    ''' every file's checked state is read from it. Any failure, such as a missing Queries folder,
    ''' is logged. The list then keeps only the items added before the error.
    ''' </summary>
    Private Sub RefreshQueryListGroups()
        Try
            lstQueriesGroups.Items.Clear()

            ' The folder is the workgroup's supplemental file path plus "\Queries\", so a
            ' workgroup path ending in WG gives ...\WG\Queries\.
            Dim di As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\" & "Queries\")
            Dim fi As FileInfo

            ' Group queries are the *.GRY files; the opportunity list reads *.ORY files from the
            ' same folder.
            For Each fi In di.GetFiles("*.GRY")
                ' The item text drops the last four characters, the dot and the three-letter
                ' extension, so "Hot.GRY" shows as "Hot". The item starts checked when
                ' QryFilenames holds the full file name as a whole entry ending in ";", compared in upper
                ' case. A stored value of "HOT.GRY;COLD.GRY;" checks both "Hot" and "Cold".
                lstQueriesGroups.Items.Add(fi.Name.Substring(0, fi.Name.Length - 4), CBool((";" & CStr(CurrentDataRowGroup("QryFilenames").ToString.ToUpper)).Contains(";" & fi.Name.Substring(0, fi.Name.Length).ToUpper & ";")))
            Next fi
        Catch ex As Exception
            LogError.Write(ex, "RefreshQueryListGroups")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as RefreshQueryListGroups for opportunity queries, but the checked states come
    ''' from CurrentDataRowOpportunity.
    ''' </summary>
    Private Sub RefreshQueryListOpportunities()
        Try
            lstQueriesOpportunities.Items.Clear()

            Dim di As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\" & "Queries\")
            Dim fi As FileInfo

            For Each fi In di.GetFiles("*.ORY")
                ' Same rule as the group list: "Deals.ORY" shows as "Deals" and is checked only if
                ' QryFilenames holds the whole entry "DEALS.ORY;", ignoring case.
                lstQueriesOpportunities.Items.Add(fi.Name.Substring(0, fi.Name.Length - 4), CBool((";" & CStr(CurrentDataRowOpportunity("QryFilenames").ToString.ToUpper)).Contains(";" & fi.Name.Substring(0, fi.Name.Length).ToUpper & ";")))
            Next fi
        Catch ex As Exception
            LogError.Write(ex, "RefreshQueryListOpportunities")
        End Try
    End Sub

#End Region

#Region "Checkboxes"

    ''' <summary>
    ''' The icon style radio buttons can be used only while the icon option is checked. Status is
    ''' set as the OR of the icon and count checkboxes. chkDisplayGenricCountContacts_CheckedChanged
    ''' computes the same OR, so whichever handler fires last, Status is true when either box is
    ''' checked and false only when both are clear.
    ''' </summary>
    Private Sub chkOptionIconsContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            radOptionGreenCirclesContacts.Enabled = chkOptionIconsContacts.Checked
            radOptionYellowCirclesContacts.Enabled = chkOptionIconsContacts.Checked
            radOptionRedCirclesContacts.Enabled = chkOptionIconsContacts.Checked
            radOptionCheckBoxContacts.Enabled = chkOptionIconsContacts.Checked
            radOptionBlueXContacts.Enabled = chkOptionIconsContacts.Checked
            radOptionPlusSignContacts.Enabled = chkOptionIconsContacts.Checked

            ' For example, icons off and count on gives True, while both off gives False.
            If CBool(chkOptionIconsContacts.Checked Or chkDisplayGenricCountContacts.Checked) Then
                Me.CurrentDataRowContact("Status") = True
            Else
                Me.CurrentDataRowContact("Status") = False
            End If


        Catch ex As Exception
            LogError.Write(ex, "chkOptionIconsContacts_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Company counterpart of the contact icon handler: it toggles the company radios and writes
    ''' Status into CurrentDataRowCompany.
    ''' </summary>
    Private Sub chkOptionIconsCompanies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            radOptionGreenCirclesCompanies.Enabled = chkOptionIconsCompanies.Checked
            radOptionYellowCirclesCompanies.Enabled = chkOptionIconsCompanies.Checked
            radOptionRedCirclesCompanies.Enabled = chkOptionIconsCompanies.Checked
            radOptionCheckBoxCompanies.Enabled = chkOptionIconsCompanies.Checked
            radOptionBlueXCompanies.Enabled = chkOptionIconsCompanies.Checked
            radOptionPlusSignCompanies.Enabled = chkOptionIconsCompanies.Checked

            If CBool(chkOptionIconsCompanies.Checked Or chkDisplayGenricCountCompanies.Checked) Then
                Me.CurrentDataRowCompany("Status") = True
            Else
                Me.CurrentDataRowCompany("Status") = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "chkOptionIconsCompanies_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Group counterpart: it toggles the group radios and writes Status into CurrentDataRowGroup.
    ''' </summary>
    Private Sub chkOptionIconsGroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            radOptionGreenCirclesGroups.Enabled = chkOptionIconsGroups.Checked
            radOptionYellowCirclesGroups.Enabled = chkOptionIconsGroups.Checked
            radOptionRedCirclesGroups.Enabled = chkOptionIconsGroups.Checked
            radOptionCheckBoxGroups.Enabled = chkOptionIconsGroups.Checked
            radOptionBlueXGroups.Enabled = chkOptionIconsGroups.Checked
            radOptionPlusSignGroups.Enabled = chkOptionIconsGroups.Checked

            If CBool(chkOptionIconsGroups.Checked Or chkDisplayGenricCountGroups.Checked) Then
                Me.CurrentDataRowGroup("Status") = True
            Else
                Me.CurrentDataRowGroup("Status") = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "chkOptionIconsGroups_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opportunity counterpart: it toggles the opportunity radios and writes Status into
    ''' CurrentDataRowOpportunity.
    ''' </summary>
    Private Sub chkOptionIconsOpportunities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            radOptionGreenCirclesOpportunities.Enabled = chkOptionIconsOpportunities.Checked
            radOptionYellowCirclesOpportunities.Enabled = chkOptionIconsOpportunities.Checked
            radOptionRedCirclesOpportunities.Enabled = chkOptionIconsOpportunities.Checked
            radOptionCheckBoxOpportunities.Enabled = chkOptionIconsOpportunities.Checked
            radOptionBlueXOpportunities.Enabled = chkOptionIconsOpportunities.Checked
            radOptionPlusSignOpportunities.Enabled = chkOptionIconsOpportunities.Checked

            If CBool(chkOptionIconsOpportunities.Checked Or chkDisplayGenricCountOpportunities.Checked) Then
                Me.CurrentDataRowOpportunity("Status") = True
            Else
                Me.CurrentDataRowOpportunity("Status") = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "chkOptionIconsOpportunities_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Enables the example label only while the count option is on. It then recomputes Status with
    ''' the same OR used by the icon handler, here written as a negated test. Both forms give the
    ''' same value for every combination of the two boxes.
    ''' </summary>
    Private Sub chkDisplayGenricCountContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblExampleContacts.Enabled = chkDisplayGenricCountContacts.Checked

        If Not (CBool(chkDisplayGenricCountContacts.Checked Or chkOptionIconsContacts.Checked)) Then
            Me.CurrentDataRowContact("Status") = False
        Else
            Me.CurrentDataRowContact("Status") = True
        End If
    End Sub

    ''' <summary>
    ''' Company version of the count handler; it shares Status in CurrentDataRowCompany with
    ''' chkOptionIconsCompanies_CheckedChanged.
    ''' </summary>
    Private Sub chkDisplayGenricCountCompanies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblExampleCompanies.Enabled = chkDisplayGenricCountCompanies.Checked

        If Not (CBool(chkDisplayGenricCountCompanies.Checked Or chkOptionIconsCompanies.Checked)) Then
            Me.CurrentDataRowCompany("Status") = False
        Else
            Me.CurrentDataRowCompany("Status") = True
        End If
    End Sub

    ''' <summary>
    ''' Group version of the count handler; it shares Status in CurrentDataRowGroup with
    ''' chkOptionIconsGroups_CheckedChanged.
    ''' </summary>
    Private Sub chkDisplayGenricCountGroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblExampleGroups.Enabled = chkDisplayGenricCountGroups.Checked

        If Not (CBool(chkDisplayGenricCountGroups.Checked Or chkOptionIconsGroups.Checked)) Then
            Me.CurrentDataRowGroup("Status") = False
        Else
            Me.CurrentDataRowGroup("Status") = True
        End If
    End Sub

    ''' <summary>
    ''' Opportunity version of the count handler; it shares Status in CurrentDataRowOpportunity with
    ''' chkOptionIconsOpportunities_CheckedChanged.
    ''' </summary>
    Private Sub chkDisplayGenricCountOpportunities_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        lblExampleOpportunities.Enabled = chkDisplayGenricCountOpportunities.Checked

        If Not (CBool(chkDisplayGenricCountOpportunities.Checked Or chkOptionIconsOpportunities.Checked)) Then
            Me.CurrentDataRowOpportunity("Status") = False
        Else
            Me.CurrentDataRowOpportunity("Status") = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Tab indices 0 to 3 map, in order, to contacts, companies, groups and opportunities. When
    ''' that kind's tabs table is Nothing, a warning asks the user to open its detail view first.
    ''' The warning only informs: the tab still changes, and any other index does nothing.
    ''' </summary>
    Private Sub UiTabViews_SelectedTabChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case UiTabViews.SelectedIndex
            Case 0
                ' Contact Details
                If odtTabsTableContacts Is Nothing Then
                    MessageBox.Show("Please go to the 'Contact Details' view before setting these preferences.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Case 1
                ' Company Details
                If odtTabsTableCompanies Is Nothing Then
                    MessageBox.Show("Please go to the 'Company Details' view before setting these preferences.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Case 2
                ' Group Details
                If odtTabsTablegroups Is Nothing Then
                    MessageBox.Show("Please go to the 'Group Details' view before setting these preferences.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Case 3
                ' Opportunity Details
                If odtTabsTableOpportunities Is Nothing Then
                    MessageBox.Show("Please go to the 'Opportunity Details' view before setting these preferences.", "Tab Indicator", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Process.Start passes the address to the shell, which opens it in the default browser.
    ''' </summary>
    Private Sub lnkRegistration_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start("http://www.vendor.example/item.aspx?sku=DCIMUTAB&Action=Add")
    End Sub

    ''' <summary>
    ''' Opens the loaded-assemblies dialog modally with the host application and framework. Both
    ''' preference arguments are passed as Nothing.
    ''' </summary>
    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim dlg As New frmAboutImpactMore(HostApplication, HostFramework, CType(Nothing, Preferences_Memory), CType(Nothing, Preferences_Impact))

        dlg.ShowDialog()
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' here once ShowDialog returns.
        dlg.Dispose()
    End Sub
End Class

#Region "AssemblyInfo"

''' <summary>
''' Read-only metadata about the assembly that defines TabIndicators. Each value is looked up by
''' reflection every time its property is read; only the anchor type is kept.
''' </summary>
Public Class AssemblyInfo

    ''' <summary>
    ''' Anchor type: every property in this class except FileVersion finds its assembly through it.
    ''' </summary>
    Dim myType As Type = GetType(TabIndicators)

    ReadOnly Property FileVersion() As String
        Get
            Return System.Diagnostics.FileVersionInfo.GetVersionInfo(TabIndicators.AssemblyInfo.GetType.Assembly.Location).FileVersion().ToString
        End Get
    End Property

    ' Gets the assembly name.
    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name.ToString
        End Get
    End Property

    ' Gets the assembly Fully Qualified name.
    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName().FullName.ToString
        End Get
    End Property

    ' Gets the codebase (location of this assembly)
    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    ' Gets the copyright information for this assembly
    Public ReadOnly Property Copyright() As String
        Get
            ' Takes element 0 of the returned attribute array. An assembly without an
            ' AssemblyCopyrightAttribute therefore throws IndexOutOfRangeException to the caller.
            ' Company, Description, Product and Title read their attributes the same way.
            Dim attributeType As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim objAttribute As System.Reflection.AssemblyCopyrightAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyCopyrightAttribute)
            Return objAttribute.Copyright
        End Get
    End Property

    ' Gets the company information for this assembly
    Public ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim objAttribute As System.Reflection.AssemblyCompanyAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyCompanyAttribute)
            Return objAttribute.Company
        End Get
    End Property

    ' Gets the description information for this assembly
    Public ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim objAttribute As System.Reflection.AssemblyDescriptionAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyDescriptionAttribute)
            Return objAttribute.Description
        End Get
    End Property

    ' Gets the product information for this assembly
    Public ReadOnly Property Product() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim objAttribute As System.Reflection.AssemblyProductAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyProductAttribute)
            Return objAttribute.Product
        End Get
    End Property

    ' Gets the title
    Public ReadOnly Property Title() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim objAttribute As System.Reflection.AssemblyTitleAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyTitleAttribute)
            Return objAttribute.Title
        End Get
    End Property

    ' Gets the version information for this assembly
    Public ReadOnly Property Version() As String
        Get
            Return myType.Assembly.GetName().Version().ToString
        End Get
    End Property

End Class


''' <summary>
''' Offers the same reflection values as AssemblyInfo, plus two release flags, the entry assembly's
''' version and the calling assembly's file name.
''' </summary>
Public Class AssemblyInfoEx


    Dim myType As Type = GetType(TabIndicators)

    ''' <summary>
    ''' NetworkVersion returns this value as text, which is "False" while it keeps its initial
    ''' value.
    ''' </summary>
    Private _NetworkVersion As Boolean = False
    ''' <summary>
    ''' Returns False in every case; no field or setting is consulted.
    ''' </summary>
    Public ReadOnly Property BetaRelease() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property NetworkVersion() As String
        Get
            Return CStr(_NetworkVersion)
        End Get
    End Property

    Public ReadOnly Property FileVersion() As String
        Get
            Return System.Diagnostics.FileVersionInfo.GetVersionInfo(TabIndicators.AssemblyInfo.GetType.Assembly.Location).FileVersion
        End Get
    End Property

    ''' <summary>
    ''' Returns the version of the process's entry executable, which is the host application when
    ''' this library runs inside it. The calling assembly is used only when there is no entry
    ''' assembly.
    ''' </summary>
    Public ReadOnly Property ACTVersion() As System.Version
        Get
            Dim myAssembly As System.Reflection.Assembly = Nothing

            ' Figure out which one we want to use to get the info from, in case we're running it in the process of debugging with ACT! as the startup assembly
            If System.Reflection.Assembly.GetEntryAssembly Is Nothing Then
                myAssembly = System.Reflection.Assembly.GetCallingAssembly
            Else
                myAssembly = System.Reflection.Assembly.GetEntryAssembly
            End If

            Return myAssembly.GetName.Version

        End Get
    End Property


    ' Gets the assembly name.
    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName().Name.ToString
        End Get
    End Property

    ' Gets the assembly Fully Qualified name.
    Public ReadOnly Property AsmFQName() As String
        Get
            Return myType.Assembly.GetName().FullName.ToString
        End Get
    End Property

    ' Gets the codebase (location of this assembly)
    Public ReadOnly Property CodeBase() As String
        Get
            Return myType.Assembly.CodeBase
        End Get
    End Property

    ' Gets the copyright information for this assembly
    Public ReadOnly Property Copyright() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim objAttribute As System.Reflection.AssemblyCopyrightAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyCopyrightAttribute)
            Return objAttribute.Copyright
        End Get
    End Property

    ' Gets the company information for this assembly
    Public ReadOnly Property Company() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim objAttribute As System.Reflection.AssemblyCompanyAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyCompanyAttribute)
            Return objAttribute.Company
        End Get
    End Property

    ' Gets the description information for this assembly
    Public ReadOnly Property Description() As String
        Get
            Dim attributeType As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim objAttribute As System.Reflection.AssemblyDescriptionAttribute = DirectCast(myType.Assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyDescriptionAttribute)
            Return objAttribute.Description
        End Get
    End Property

    ' Gets the filename without the File Extension
    Public ReadOnly Property FileNamePlugin() As String
        Get
            ' GetCallingAssembly returns whichever assembly invoked this getter. The result
            ' therefore names the caller's file, which is the TabIndicators assembly only when
            ' that assembly is the caller.
            Return Gallanex.Common.Utilities.Computer.JustFileNameNoExt(Reflection.Assembly.GetCallingAssembly.Location)
        End Get
    End Property

    ' Gets the version information for this assembly
    Public ReadOnly Property Version() As String
        Get
            ' Uses the assembly-name version, not the file version resource that FileVersion
            ' reads, so the two properties can report different numbers.
            Return myType.Assembly.GetName().Version().ToString
        End Get
    End Property

End Class

#End Region
