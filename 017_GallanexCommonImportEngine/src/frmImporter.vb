' Designer-generated half of the importer form. It declares the form's controls as WithEvents
' fields so that event handlers in the rest of the partial class can attach to them with Handles
' clauses, and it keeps a few form-level values. Its Dispose override releases the designer's
' component container before the base form cleans up.
Imports Janus.Windows.GridEX
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports Act.Shared
Imports Act.UI
Imports Act.Framework
Imports Act.Shared.Collections
Imports Microsoft.VisualBasic.FileIO
Imports DevComponents


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a handler elsewhere in this partial class name the field in a Handles
    ''' clause. Reassigning the field moves those handlers to the new control automatically.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblExcelFile As System.Windows.Forms.Label
    Friend WithEvents cboSheetNames As System.Windows.Forms.ComboBox
    Friend WithEvents cboCustomTableNames As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnExcelPicker As System.Windows.Forms.Button
    Friend WithEvents cboACTTableName As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSaveMapping As System.Windows.Forms.Button
    Friend WithEvents btnImportMapping As System.Windows.Forms.Button
    ''' <summary>
    ''' The wizard and its four pages share one form instance, so every control declared here stays
    ''' alive across page changes.
    ''' </summary>
    Friend WithEvents ImportWizard As DevComponents.DotNetBar.Wizard
    Friend WithEvents wizIntro As DevComponents.DotNetBar.WizardPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents wizExcel As DevComponents.DotNetBar.WizardPage
    Friend WithEvents wizTables As DevComponents.DotNetBar.WizardPage
    Friend WithEvents wizMap As DevComponents.DotNetBar.WizardPage
    Friend WithEvents btnResetMapping As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cboParentRecordMerge As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblLoadingfile As System.Windows.Forms.Label
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents btnLoadMapNoExcel As System.Windows.Forms.Button
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboChildRecordMerge As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These four BackgroundWorker fields are also WithEvents, so their DoWork, ProgressChanged and
    ''' RunWorkerCompleted handlers can be bound by Handles clauses.
    ''' </summary>
    Friend WithEvents bgwContact As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwCompany As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwGroup As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwOpportunity As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblCustomRecord As System.Windows.Forms.Label
    Friend WithEvents cbxAttachMultipleEntitiesToCustomTable As System.Windows.Forms.CheckBox

#Region "Constructor & Variables"

    ''' <summary>
    ''' A class-level Dim is Private and starts as Nothing, so it must be assigned before any member
    ''' uses it.
    ''' </summary>
    Dim HostFramework As ActFramework
    'Logging Objects
    Dim LogFile As Boolean
    Dim Preferences As Gallanex.Common.Classes.Preferences_Impact

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' Managed components are released only on an explicit Dispose call. When disposing is
            ' False, or the container was never created, this step is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
