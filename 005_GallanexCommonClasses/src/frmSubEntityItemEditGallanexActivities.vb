' Declares the designer-managed half of a form derived from FormDataEntryGallanex that holds an
' activity and an activity template. The constructor runs InitializeComponent, which creates an
' error provider and a print form bound to this form and sets its size and centered-on-parent
' start. Friend properties read and write the activity and template fields, and GetActivity
' returns the activity publicly. The class also declares shared events for sub-entity lifecycle
' steps and for form open and close.
Imports System.ComponentModel
Imports System.Data.SqlTypes

Imports Act.Framework
Imports Act.Shared

Imports Janus.Windows.GridEX
Imports bc.Parser
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports DevExpress.XtraEditors
Imports Act.Framework.Sites
Imports Gallanex.Business

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSubEntityItemEditGallanexActivities
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

    ''' <summary>
    ''' Shared, so one value is seen by every instance of this form, unlike the per-instance
    ''' _Activity and _ActivityTemplate fields.
    ''' </summary>
    Friend Shared _HostFramework As Act.Framework.ActFramework
    Friend Shared _HostApplication As Act.UI.ActApplication
    Friend _Activity As Act.Framework.Activities.Activity
    Friend _ActivityTemplate As Act.Framework.Activities.ActivityTemplate

    Private DLYLayoutFileName As String = String.Empty

    Private UserList As Act.Framework.Contacts.ContactList
    Private NonUsersList As Act.Framework.Contacts.ContactList
    Private ContactList As Act.Framework.Contacts.ContactList

    Private Preferences_Entity As Preferences_View
    Private PreferencesNetwork As Preferences_Impact

    Private FormNameForLocation As String = String.Empty

    Private WithEvents usrPanelNavBar As usrPanelNavBarV2

    Private WithEvents _EntityBindingSource As BindingSource
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    Private _isNew As Boolean = False
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    Private oDSMathFunctions As System.Data.DataSet = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the component container
        ' throws.
        Try
            ' components is Nothing if InitializeComponent never ran. When disposing is False, the
            ' managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'Nota: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubEntityItemEditGallanexActivities))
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
        'frmSubEntityItemEditGallanexActivities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(630, 527)
        Me.Name = "frmSubEntityItemEditGallanexActivities"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSubEntityItemEditGallanexActivities"
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Set as the container control in InitializeComponent, so its error icons appear on this form.
    ''' </summary>
    Private WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm

#Region "Event"

    ''' <summary>
    ''' These events are Shared, so a handler added once receives raises from any instance and stays
    ''' attached until it is removed explicitly.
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

    ''' <summary>
    ''' Plain pass-through to _ActivityTemplate with no validation, so callers may store Nothing.
    ''' </summary>
    Friend Property ActivityTemplate As Act.Framework.Activities.ActivityTemplate
        Get
            Return _ActivityTemplate
        End Get
        Set(value As Act.Framework.Activities.ActivityTemplate)
            _ActivityTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same field as the Friend _Activity, so both routes see the same value.
    ''' </summary>
    Friend Property Activity As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(value As Act.Framework.Activities.Activity)
            _Activity = value
        End Set
    End Property


    ''' <summary>
    ''' Exposes the activity outside the assembly, where the Friend property cannot be reached. It
    ''' returns Nothing until Activity has been set.
    ''' </summary>
    Public Function GetActivity() As Act.Framework.Activities.Activity
        Return Activity
    End Function

End Class
