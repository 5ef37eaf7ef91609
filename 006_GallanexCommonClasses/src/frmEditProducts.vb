' Declares the designer half of a data-entry form derived from the Gallanex data-entry base form,
' holding shared sub-entity events, host and entity-manager references, and the layout built in
' InitializeComponent. InitializeComponent creates an error provider, a print component and a
' line-items panel. The first two are registered with the components container so that Dispose
' releases them together, and layout is suspended while the controls are configured.
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities


Imports Gallanex.Common.Classes.ControlTypeConverter
Imports Gallanex.Common.Classes.ControlTypeConverterWin
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Components
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Functions
Imports Gallanex.Common.Structures
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.Impact

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

    Private components As System.ComponentModel.IContainer

    Private WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Prints this form straight to the printer, using printer settings loaded from the form's
    ''' resources.
    ''' </summary>
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    ''' <summary>
    ''' Sized 800 by 362 at (30, 184), so it fits inside the 860 by 573 client area; AutoScroll
    ''' covers any overflow.
    ''' </summary>
    Friend WithEvents pnlLineItems As System.Windows.Forms.Panel

#Region " Read-only Variables "
    ''' <summary>
    ''' These events are Shared, so a handler attached once receives raises from every instance of
    ''' the form.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler
    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler

#End Region

    ' Normal variables

    ' Handles the form functions.
    Friend _HostFramework As ActFramework ' Reference to the ACTFramework object.
    Friend _HostApplication As Object
    Friend HostTableName As ACTData.ACTTableName

    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact

#Region " Read-Write Properties "

    Dim _EntityManagerOpportunityProduct As CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)

    Dim _EntityDescriptor As CustomEntityDescriptor
    Dim _EntityGridEx As Janus.Windows.GridEX.GridEX
    Dim _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim _ParentEntityItem As CustomSubEntityGallanex
    Dim BindingsControlsCompleted As Boolean
    Private _ParentEntityForm As frmSubEntityItemEditGallanexProducts
#End Region

    ''' <summary>
    ''' Shared, so every open instance of this form sees the same activity.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity

    Dim oDSMathFunctions As DataSet

    Dim Opportunity As Opportunity

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class is disposed even if disposing the container
        ' throws.
        Try
            ' Owned components are released only on an explicit Dispose call, when disposing is
            ' True, and a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditProducts))
        Me.errorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.pnlLineItems = New System.Windows.Forms.Panel()
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'errorProvider1
        '
        Me.errorProvider1.ContainerControl = Me
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'pnlLineItems
        '
        Me.pnlLineItems.Location = New System.Drawing.Point(30, 184)
        Me.pnlLineItems.Name = "pnlLineItems"
        Me.pnlLineItems.Size = New System.Drawing.Size(800, 362)
        Me.pnlLineItems.TabIndex = 0
        '
        'frmEditProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(860, 573)
        Me.Controls.Add(Me.pnlLineItems)
        Me.Name = "frmEditProducts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSubEntityItemEditGallanexProducts"
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
