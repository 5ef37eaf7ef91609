' Sets up the designer half of a data-entry form derived from FormDataEntryGallanex.
' InitializeComponent creates an error provider and a print component, both held by the components
' container, and sizes the form to 860 by 540, centred on its parent and kept out of the taskbar.
' Dispose releases that container before the base form is cleaned up. The remaining declarations
' are shared events and the host, preference, entity-manager, grid and opportunity fields that the
' rest of the partial class works with.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Business
Imports Act.Framework.Common
Imports Act.Framework.CustomEntities
Imports ACTData
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEX
Imports Act.Framework.Opportunities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits CustomControls.FormDataEntryGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call, not from finalization, and
            ' the null check covers a form whose InitializeComponent never ran.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubEntityItemEditGallanexProducts))
        Me.errorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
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
        'frmSubEntityItemEditGallanexProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(860, 540)
        Me.Name = "frmSubEntityItemEditGallanexProducts"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSubEntityItemEditGallanexProducts"
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm

    ''' <summary>
    ''' These events are Shared, so a handler attached once hears every instance of the form and
    ''' stays attached after a form closes until it is removed.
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

    Dim ctrQuantity As Control
    Dim ctrPrice As Control
    Dim ctrCost As Control
    Dim ctrAdjusted_Price As Control
    Dim ctrDiscount As Control
    Dim ctrTotal As Control
    Friend _HostFramework As ActFramework

    Friend _HostApplication As Object
    Friend HostTableName As ACTTableName
    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact

    'Panel Nav Bar

    Private _EntityManagerOpportunityProduct As CustomSubEntityManager(Of OpportunityProduct)

    'Entity Detail

    Private _EntityDescriptor As CustomEntityDescriptor

    Private _EntityGridEx As Janus.Windows.GridEX.GridEX

    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Private _ParentEntityItem As CustomSubEntityGallanex

    ''' <summary>
    ''' Starts as False for each new form instance.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean

    Private _ParentEntityForm As frmSubEntityItemEditGallanexProducts

    ''' <summary>
    ''' Shared, so every open instance of this form reads and writes the same activity.
    ''' </summary>
    Friend Shared _Activity As Activity


    Private oDSMathFunctions As DataSet

    Private Opportunity As Opportunity

End Class
