' A read-only text box that shows one field of the first contact linked to the host application's
' current opportunity. Assigning FieldName resolves a contact field descriptor and, on the first
' successful resolution, subscribes to the opportunity-change and layout events. The first paint,
' an opportunity change and a finished layout load each call RefreshUI, which reads the value
' through the descriptor and formats money as currency. LoadPreferences asks for a field when a
' named control has none, and the Disposed handler detaches the subscriptions.
Option Explicit On
Option Infer Off
Option Strict On

Imports Act.Shared.ComponentModel
Imports System.ComponentModel
Imports Act.Framework.Database
Imports Act.UI
Imports Act.UI.LayoutDesigner
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

<CustomControl(False)> _
<LayoutToolboxItemFriendlyName()> _
Public Class ContactTextBox
  Inherits System.Windows.Forms.TextBox
  Implements IHostControlBoundComponent

#Region "Variables & Properties"

  ''' <summary>
  ''' The host application and framework are captured when the control is constructed, and every
  ''' subscription is made on these same instances.
  ''' </summary>
  Private HostApplication As ActApplication = ActApplication.Instance
  Private HostFramework As ActFramework = ActApplication.Instance.ActFramework
  Private _FieldName As String

  Private _PreferencesComponent As Preferences_Component
  ''' <summary>
  ''' Set only by the FieldName setter; RefreshUI uses it to choose the formatting and to read the
  ''' value from the contact.
  ''' </summary>
  Private ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor

  <Browsable(True)> _
    <Category("Data")> _
    Public Property FieldName() As String
    Get
      Return _FieldName
    End Get
    Set(ByVal value As String)
      _FieldName = value
      Try
        ' The descriptor is resolved on every assignment, but the event handlers are attached
        ' only while no descriptor was resolved, so they are attached once.
        Dim AttachHandlers As Boolean = ContactFieldDescriptor Is Nothing
        ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
        If AttachHandlers Then
          ' RemoveHandler does nothing when the delegate is not attached, so removing first keeps
          ' at most one subscription of this stored delegate.
          RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
          AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

          ' The layout handlers are added with AddressOf; the delegates that Me_Disposed removes
          ' compare equal because they share target and method.
          AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
          AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
          AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
          AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
        End If
      Catch Ex As Exception
        LogError.Write(Ex, "ContactTextBox:SET_FieldName")
      End Try
    End Set
  End Property

#End Region

  Private Sub UpdateField(ByVal txt As String)
    Try

    Catch ex As Exception
      LogError.Write(ex, "ContactTextBox:UpdateField")
    End Try
  End Sub

  Private Sub RefreshUI()
    Try
      ' With no current opportunity the text is cleared and no contact lookup is made.
      If HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
        Text = ""
        Return
      End If

      Dim _CCL As ContactList = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)
      If _CCL.Count = 0 Then
        Text = String.Empty
        Return
      End If
      ' The contacts are fetched again and element 0 is taken, so an opportunity with three
      ' contacts shows the field of the first contact returned.
      Dim Contact As Contact = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing)(0)


      If Contact Is Nothing = False Then
        ' Money values go through Decimal and the "C" format of the current culture, so 1234.5
        ' shows as $1,234.50 under en-US; other field types are converted with CStr.
        Select Case ContactFieldDescriptor.ACTFieldType
          Case FieldDataType.Money
            If ContactFieldDescriptor.GetValue(Contact) Is Nothing = False Then
              Text = Convert.ToDecimal(ContactFieldDescriptor.GetValue(Contact)).ToString("C", Globalization.CultureInfo.CurrentCulture)
            Else
              Text = String.Empty
            End If
          Case Else
            If ContactFieldDescriptor.GetValue(Contact) Is Nothing = False Then
              Text = CStr(ContactFieldDescriptor.GetValue(Contact))
            Else
              Text = String.Empty
            End If
        End Select
      Else
        Text = ""
      End If
    Catch ex As Exception
      LogError.Write(ex, "ContactTextBox:RefreshUI")
    End Try
  End Sub

  ''' <summary>
  ''' Sets a fixed font, a single border and read-only mode; the initial value is loaded on the
  ''' first paint, not here.
  ''' </summary>
  Sub New()
    MyBase.New()
    Me.Font = New System.Drawing.Font("Arial", 10)
    Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    Me.ReadOnly = True
    AddHandler Paint, AddressOf me_paint
  End Sub

  Private Sub me_paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    ' The handler detaches itself, so RefreshUI runs only on the first paint and later updates
    ' depend on the subscribed events.
    RemoveHandler Paint, AddressOf me_paint
    Try
      RefreshUI()
    Catch ex As Exception
      LogError.Write(ex, "me_paint:RefreshUI")
    End Try
  End Sub

#Region "IHostControlBoundComponent Implementation"
  ''' <summary>
  ''' Removes each subscription made by the FieldName setter, so the host objects stop calling back
  ''' into a disposed control.
  ''' </summary>
  Public Sub Me_Disposed() Handles Me.Disposed
    RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
    RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
    RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
    RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
    RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
  End Sub

  ''' <summary>
  ''' Always returns the control itself; an assigned value is not stored.
  ''' </summary>
  Public Property HostControl() As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
    Get
      Return Me
    End Get
    Set(ByVal value As System.Windows.Forms.Control)
      If value Is Nothing = False Then

      End If
    End Set
  End Property

  ''' <summary>
  ''' Kept in a field so that the same delegate instance is both added and removed.
  ''' </summary>
  Private RefreshListDetailsEventHandler As EventHandler = Sub(sender As Object, e As EventArgs) RefreshUI()
#End Region

#Region "LayoutToolBoxFriendlyName"
  ''' <summary>
  ''' Name under which the control appears in the layout designer toolbox.
  ''' </summary>
  Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
    Get
      Return "I- Textbox Contact"
    End Get
  End Property
#End Region

#Region "LoadPreferences"
  ''' <summary>
  ''' asks for the contact field to show when none is set
  ''' </summary>
  Friend Overloads Function LoadPreferences() As Boolean
    Try

      ' The field dialog is shown only for a named control whose FieldName is empty; cancelling it
      ' turns the control gray and returns False.
      If Name <> String.Empty Then

        If FieldName = String.Empty Then
          Using cT As New wzdSelectDateField(HostApplication, HostFramework, ACTData.ACTTableName.Contact, Database.FieldDataType.Text, True, False)
          If cT.ShowDialog(HostApplication) = DialogResult.OK Then
            FieldName = cT.GetFieldName
          Else
            BackColor = Drawing.Color.Gray
            Return False
          End If
          End Using
        End If
      End If
      ' In design mode the field name is shown as the text. True is returned when a field was
      ' chosen or was already set, and False after a logged exception.
      If DesignMode Then Text = FieldName
      Return True

    Catch ex As Exception

      LogError.Write(ex, "ContactTextBox:LoadPreferences")
    End Try
    Return False
  End Function
#End Region

  Private Sub me_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.TextChanged
    Try
      ' In design mode any text change is replaced by the field name, so the designer keeps
      ' showing the bound field; exceptions here are discarded without logging.
      If DesignMode Then Text = FieldName
    Catch ex As Exception

    End Try
  End Sub

#Region "SavePreferences"
  Friend Overloads Sub SavePreferences()
    Try
    Catch ex As Exception
      LogError.Write(ex, "RichEditControlBaseGallanex:SavePreferences")
    End Try

  End Sub
#End Region

  Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
    Try
    Catch ex As Exception
      LogError.Write(ex, "ACTAppState_LayoutChanging")
    End Try
  End Sub

  ''' <summary>
  ''' Reloads the displayed value once a layout has finished loading, since the control may have
  ''' been rebuilt with the new layout.
  ''' </summary>
  Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
    Try
      RefreshUI()
    Catch ex As Exception
      LogError.Write(ex, "ACTAppState_LayoutLoaded")
    End Try
  End Sub

  Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
    Try
    Catch ex As Exception
      LogError.Write(ex, "ACTAppState_LayoutLoading")
    End Try
  End Sub

  Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
    Try
    Catch ex As Exception
      LogError.Write(ex, "ACTAppState_LayoutChanged")
    End Try
  End Sub

End Class
