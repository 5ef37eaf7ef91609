' Declares the designer half of a partial data-entry form for opportunity product sub-entity
' items, built on FormDataEntryGallanex. InitializeComponent creates an error provider and a
' PrintForm, both owned by the components container so that Dispose releases them together. The
' class also exposes Shared events for sub-entity actions and form open or close, plus fields
' holding pricing controls, host framework references, entity managers and the parent item.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Act.Common
Imports ACTData

Imports ACTData.ACTWorkBook
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Common
Imports Act.Framework.IntelliSenseWordProvider
Imports Act.Framework.CustomEntities
Imports Act.ImportEngine
Imports Act.Shared
Imports Act.Framework.Opportunities
Imports Act.Framework.Placements
Imports Act.Framework.Companies
Imports System.Math
Imports Act.UI.Controls.Classes
Imports Act.UI.Framework
Imports Gallanex.Common.Classes.CustomClasses
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSubEntityItemEditGallanexProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), and only if
            ' the container was created.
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
    <System.Diagnostics.DebuggerStepThrough()>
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

    ''' <summary>
    ''' Validation messages appear beside controls of this form, since ContainerControl is set to
    ''' Me.
    ''' </summary>
    Private WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' PrintForm1 prints this form straight to the printer, using printer settings loaded from the
    ''' form's resources.
    ''' </summary>
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm

#Region " Events "

    ''' <summary>
    ''' Because these events are Shared, handlers attach to the class rather than to one form
    ''' instance and stay attached until removed.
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

#End Region

#Region " Declarations "

#Region " Public/Private Properties "

    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler

    ''' <summary>
    ''' The six pricing controls are held as plain Control, so their concrete types are not fixed
    ''' here.
    ''' </summary>
    Private ctrQuantity As Control
    Private ctrPrice As Control
    Private ctrCost As Control
    Private ctrAdjusted_Price As Control
    Private ctrDiscount As Control
    Private ctrTotal As Control

    ''' <summary>
    ''' Friend fields are reachable from other code in the same assembly.
    ''' </summary>
    Friend _HostFramework As ActFramework
    Friend _HostApplication As Object
    Friend HostTableName As ACTData.ACTTableName
    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact

    ''' <summary>
    ''' This manager is typed to OpportunityProduct, while the parent manager below is typed to
    ''' CustomSubEntityGallanex.
    ''' </summary>
    Private _EntityManagerOpportunityProduct As CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex

    ''' <summary>
    ''' Starts as False until set elsewhere.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    Private _ParentEntityForm As frmSubEntityItemEditGallanexProducts
    ''' <summary>
    ''' Shared, so every instance of this form sees the same Activity value.
    ''' </summary>
    Friend Shared _Activity As Activity

    Private oDSMathFunctions As DataSet
    Private Opportunity As Opportunity
#End Region

#End Region

End Class
