' Builds the designer half of a partial data-entry form derived from FormDataEntryGallanex and
' declares the state the rest of the class works with. InitializeComponent creates an error
' provider bound to the form, a PrintForm that prints this form straight to the printer with
' stored printer settings, and the line-items panel. The remaining fields hold host framework
' objects, entity managers, a grid, product field controls and class-level events.
Imports Gallanex.Common.Classes.CustomControls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditProducts
    Inherits FormDataEntryGallanex

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed if releasing the designer
        ' components throws.
        Try
            ' Components are released only on an explicit Dispose call, when disposing is True,
            ' and are skipped if none were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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

    Private WithEvents errorProvider1 As ErrorProvider
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents pnlLineItems As Panel

#Region "Class Members"


    Private WithEvents usrPanelNavBar As usrPanelNavBarV2



    ''' <summary>
    ''' Shared events belong to the class, so one handler receives raises from every open instance
    ''' and stays attached until removed.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler

    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler


    'NEW EVENTS
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler


    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler


    ''' <summary>
    ''' These fields hold the editors for quantity, price, cost, adjusted price, discount and total;
    ''' each is Nothing until assigned.
    ''' </summary>
    Private ctrQuantity As Control
    Private ctrPrice As Control
    Private ctrCost As Control
    Private ctrAdjusted_Price As Control
    Private ctrDiscount As Control
    Private ctrTotal As Control


    Friend _HostFramework As Act.Framework.ActFramework

    Friend _HostApplication As Object
    Friend HostTableName As ACTData.ACTTableName
    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact

    Private _EntityManagerOpportunityProduct As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)

    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX

    Private _ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _ParentEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex

    ''' <summary>
    ''' Defaults to False when a form is created.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    Private _ParentEntityForm As Gallanex.Common.Classes.frmSubEntityItemEditGallanexProducts
    ''' <summary>
    ''' Being Shared, this one activity reference is common to all instances of the form.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity


    Private oDSMathFunctions As System.Data.DataSet

    '11.0.0.16

#End Region

#Region "Class Properties"

    'START: 60652
    Private Opportunity As Act.Framework.Opportunities.Opportunity
    'END: 60652


#End Region


End Class
