' Declares the controls and private fields of a Windows Forms form, and disposes its designer
' component container. The form is built around a DevComponents Wizard with four pages, plus a
' DataGridView, combo boxes, check boxes, buttons and a progress bar. Four private fields hold
' form-level state: a DataSet, two strings and an Act.UI.ActApplication reference.
#Region "Imports"
Imports Act.Data
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImportNotes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even when disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose (disposing True), not from
            ' finalization, and only when it was created; it stays Nothing if no designer
            ' component needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls. Friend lets any
    ''' code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents chkShowAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblExcelFile As System.Windows.Forms.Label
    Friend WithEvents cboSheetNames As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnExcelPicker As System.Windows.Forms.Button
    Friend WithEvents cboACTTableName As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSaveMapping As System.Windows.Forms.Button
    Friend WithEvents btnImportMapping As System.Windows.Forms.Button
    ''' <summary>
    ''' Wizard that hosts the pages wizIntro, wizExcel, wizTables and wizMap.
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
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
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

#Region " Private Variables "
    ''' <summary>
    ''' These fields have no initializer, so each starts as Nothing until the form's code assigns
    ''' it.
    ''' </summary>
    Private gDs As DataSet
    Private gStrTableName As String
    Private gStrExcelName As String
    ''' <summary>
    ''' Act.UI.ActApplication instance. Code that uses it must first check that it has been set.
    ''' </summary>
    Private gHostApplication As Act.UI.ActApplication

#End Region

End Class
