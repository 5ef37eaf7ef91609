' Holds the designer-maintained half of the wizard form: the child controls it owns, a preferences
' object, a key-press timer, and a Dispose override that releases the components container before
' the base form is torn down.
Option Explicit On

Imports Gallanex.Common.Reporting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose call; it stays Nothing when no
            ' component needing a container was created.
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
    ''' WithEvents lets Handles clauses bind to these controls, and reassigning a field moves those
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents cboParentFilter2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboParentFilter3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblPreview4 As System.Windows.Forms.Label
    Friend WithEvents lblPreview3 As System.Windows.Forms.Label
    Friend WithEvents lblPreview2 As System.Windows.Forms.Label
    Friend WithEvents lblPreview1 As System.Windows.Forms.Label
    Friend WithEvents panelFill As System.Windows.Forms.Panel
    Friend WithEvents pnlMultiColumn As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMultiColumnLayout As System.Windows.Forms.ComboBox
    Friend WithEvents cboMultiColumnMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents numMultiColumnSpacing As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMultiColumnCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents panelReportDataOptions As System.Windows.Forms.Panel
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents numMultiColumnWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lstParentTable As System.Windows.Forms.ListBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ImageListReportTypes As System.Windows.Forms.ImageList
    Friend WithEvents GridExReportTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents picWizard As System.Windows.Forms.PictureBox
    Friend WithEvents chkApplyOddEvenStyle As System.Windows.Forms.CheckBox
    Friend WithEvents cboSecurity As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Not declared WithEvents, so no Handles clause can target it; it stays Nothing until
    ''' assigned.
    ''' </summary>
    Private PreferencesStandAlone As Gallanex.Common.Reporting.Preferences_StandAlone

    ''' <summary>
    ''' WithEvents so a Handles clause can receive its Tick event.
    ''' </summary>
    Friend WithEvents TimerKeyPress As System.Windows.Forms.Timer

End Class
