' Declares the state of a Windows Forms dialog: references to the host application and framework,
' the controls placed by the designer (buttons, check boxes, combo boxes, tab pages, link panels,
' an image list) and a Janus GridEX reference. No logic runs here. Every field is only declared,
' so each one holds Nothing until other code of the class assigns it.
Imports Act.UI
Imports Act.Framework
Imports System.Web

''' <summary>
''' JanusGridEx Designer Form providing settings for all JanusGridEx properties.
''' </summary>
Partial Public Class frmGridExDesigner
Inherits System.Windows.Forms.Form

#Region "Private Members"

''' <summary>
''' The host references are private and unset when declared, so any code that reads them before they
''' are assigned gets Nothing.
''' </summary>
Private HostApplication As ActApplication
Private HostFramework As ActFramework
''' <summary>
''' Typed as Object, so calling any member on it needs late binding or a cast to a concrete type
''' first.
''' </summary>
Private HostDatabasesType As Object

#End Region

#Region " Windows Form Designer generated code "

''' <summary>
''' Declared WithEvents so Handles clauses can bind to these controls; assigning a new control to
''' one of these fields detaches the handlers from the old control and attaches them to the new one.
''' </summary>
Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
Friend WithEvents chkShowContact As System.Windows.Forms.CheckBox
Friend WithEvents chkShowCompany As System.Windows.Forms.CheckBox
Friend WithEvents chkShowGroup As System.Windows.Forms.CheckBox
Friend WithEvents UiCboDisplayChildren As Janus.Windows.EditControls.UIComboBox
Friend WithEvents UiCboDisplayParent As Janus.Windows.EditControls.UIComboBox
Friend WithEvents chkShowParent As System.Windows.Forms.CheckBox
Friend WithEvents pnlButtons As System.Windows.Forms.Panel
Friend WithEvents pnlLists As System.Windows.Forms.Panel
Friend WithEvents chkShowChild As System.Windows.Forms.CheckBox
Friend WithEvents UiBtnColumnSets As Janus.Windows.EditControls.UIButton
Friend WithEvents chkShowSystemFields As System.Windows.Forms.CheckBox
Friend WithEvents chkShowTableNames As System.Windows.Forms.CheckBox
Friend WithEvents chkShowOpportunity As System.Windows.Forms.CheckBox
Friend WithEvents Label3 As System.Windows.Forms.Label
Friend WithEvents Label8 As System.Windows.Forms.Label
Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
Friend WithEvents UsrPanelURLGallanex11 As Gallanex.Common.Classes.usrPanelUrlGallanex
Friend WithEvents pnlSelectors As System.Windows.Forms.Panel
Friend WithEvents UiBtnColumnNew As Janus.Windows.EditControls.UIButton
Friend WithEvents lblSpeedWarning As System.Windows.Forms.Label
Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
Friend WithEvents TabListView As Janus.Windows.UI.Tab.UITabPage
Friend WithEvents TabColorRules As Janus.Windows.UI.Tab.UITabPage
Friend WithEvents ImageListNav As System.Windows.Forms.ImageList
Friend WithEvents TabCustomizeColumns As Janus.Windows.UI.Tab.UITabPage
Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
Friend WithEvents UsrPanelUrlGallanex10 As Gallanex.Common.Classes.usrPanelUrlGallanex
Friend WithEvents chkShowHeader As System.Windows.Forms.CheckBox
Friend WithEvents UsrPanelUrlGallanex9 As Gallanex.Common.Classes.usrPanelUrlGallanex
Friend WithEvents chkShowPivot As System.Windows.Forms.CheckBox
Friend WithEvents chkShowGridEx As System.Windows.Forms.CheckBox
Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
Friend WithEvents chkShowChart As System.Windows.Forms.CheckBox
Friend WithEvents UsrPanelUrlGallanex7 As Gallanex.Common.Classes.usrPanelUrlGallanex
Friend WithEvents cboGridlines As System.Windows.Forms.ComboBox
''' <summary>
''' Container in the Windows Forms designer pattern; it stays Nothing until designer code creates
''' it.
''' </summary>
Private components As System.ComponentModel.IContainer
#End Region

''' <summary>
''' The grid field is private and not declared WithEvents, so Handles clauses cannot bind to its
''' events; handlers would have to be attached with AddHandler.
''' </summary>
Private m_Grid As Janus.Windows.GridEX.GridEX

End Class
