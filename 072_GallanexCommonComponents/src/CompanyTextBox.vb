' Shows, in a read-only text box on a host-application layout, the value of one chosen company
' field for the company or companies linked to the current record. Assigning FieldName resolves a
' field descriptor, falling back to the "Company" field. The first assignment also subscribes
' RefreshUI to the record-changed event for the active view and to layout loading. RefreshUI
' collects the linked companies, formats each value by the field's data type and joins them with
' commas; it also runs once on first paint. At design time LoadPreferences opens a field picker
' and the box shows the field name; disposal removes the subscriptions.
#Region " Imports "

Imports System.Windows.Forms

Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Database.Base
Imports Act.Framework.Database.Framework
Imports Act.Shared.ComponentModel

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

#End Region

''' <summary>
''' Read-only text box that also serves as its own host control for the layout framework.
''' </summary>
<CustomControl(False)>
<LayoutToolboxItemFriendlyName()>
Public Class CompanyTextBox
    Inherits System.Windows.Forms.TextBox
    Implements IHostControlBoundComponent

    Private _RunDesignerWizard As Boolean = True
    Public Property RunDesignerWizard As Boolean
        Get
            Return _RunDesignerWizard
        End Get
        Set(value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' Does anything only in design mode; errors are logged rather than rethrown, so a failing
    ''' picker leaves the control as it was.
    ''' </summary>
    Public Sub RunWizard()
        Try
            If Me.DesignMode Then
                Me.RunDesignerWizard = True
                Me.LoadPreferences()
                Me.RunDesignerWizard = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "RunWizard")
        End Try
    End Sub

    ''' <summary>
    ''' Both references are taken from the application singleton when the control is constructed, so
    ''' every instance talks to the same application and framework.
    ''' </summary>
    Private HostApplication As ActApplication = ActApplication.Instance
    Private HostFramework As ActFramework = ActApplication.Instance.ActFramework

#Region "Properties"

    Private _FieldName As String
    Private _PreferencesComponent As Preferences_Component
    Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Data")>
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
            Try
                ' The descriptor is resolved on every assignment, but the handlers are attached
                ' only while no descriptor was resolved, so they are attached once.
                Dim AttachHandlers As Boolean = CompanyFieldDescriptor Is Nothing
                ' Lookup by any identifier the library accepts; an unknown name yields Nothing,
                ' which triggers the "Company" fallback below and also overwrites the stored name.
                Me.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(value, Me.HostFramework)
                If Me.CompanyFieldDescriptor Is Nothing Then
                    CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Company", Me.HostFramework)
                    _FieldName = "Company"
                End If
                If AttachHandlers Then
                    ' The subscribed event is picked from the view active at assignment time, so
                    ' the box follows whichever record type that view shows; unknown views fall
                    ' back to contact changes.
                    Select Case Me.HostApplication.CurrentViewName
                        Case "Act.UI.IContactDetailView"
                            AddHandler Me.HostApplication.CurrentContactChanged, Me.RefreshListDetailsEventHandler
                        Case "Act.UI.ICompanyDetailView"
                            AddHandler Me.HostApplication.CurrentCompanyChanged, Me.RefreshListDetailsEventHandler
                        Case "Act.UI.IGroupDetailView"
                            AddHandler Me.HostApplication.CurrentGroupChanged, Me.RefreshListDetailsEventHandler
                        Case "Act.UI.IOpportunityDetailView"
                            AddHandler Me.HostApplication.CurrentOpportunityChanged, Me.RefreshListDetailsEventHandler
                        Case Else
                            AddHandler Me.HostApplication.CurrentContactChanged, Me.RefreshListDetailsEventHandler
                    End Select
                    ' A layout reload refreshes the text even when no current-record event fires.
                    AddHandler Me.HostApplication.ApplicationState.LayoutLoaded, AddressOf Me.ACTAppState_LayoutLoaded
                End If
            Catch ex As Exception
                LogError.Write(ex, "CompanyTextBox:SET_FieldName")
            End Try
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The file-info argument is ignored; only the refresh matters.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try
            Me.RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub UpdateField(ByVal txt As String)
        Try

        Catch ex As Exception
            LogError.Write(ex, "CompanyTextBox:UpdateField")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds Text from scratch: it clears the box first, so any view that produces no company
    ''' list shows an empty box.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            Dim CompanyList As CompanyList = Nothing

            Select Case Me.HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    Try
                        ' CompanyID is compared with Nothing, the default of its type, so a lookup
                        ' happens only when the contact has a company set; any exception here is
                        ' swallowed and leaves the list Nothing.
                        If Not Me.HostApplication.ApplicationState.CurrentContact.CompanyID = Nothing Then
                            CompanyList = Me.HostFramework.Companies.GetCompanyAsCompanyList(Companies.GetCompanyByGuid(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentContact.CompanyID))
                        End If
                    Catch ex As Exception

                    End Try
                Case "Act.UI.ICompanyDetailView"
                Case "Act.UI.IGroupDetailView"
                Case "Act.UI.IOpportunityDetailView"
                    ' An opportunity can have several companies, which is why values are joined
                    ' rather than a single one shown.
                    CompanyList = Me.HostApplication.ApplicationState.CurrentOpportunity.GetCompanies
                Case Else
            End Select

            Me.Text = ""
            If Not CompanyList Is Nothing Then
                If CompanyList.Count > 0 Then
                    ' Guards the case where FieldName was never assigned, so GetValue below always
                    ' has a descriptor.
                    If Me.CompanyFieldDescriptor Is Nothing Then
                        CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Company", Me.HostFramework)
                        _FieldName = "Company"
                    End If
                    Dim Txt As String = ""
                    For Each Company As Company In CompanyList
                        ' Currency values are formatted with the current culture, for example
                        ' 1234.5 becomes "$1,234.50" under en-US; dates are parsed and shown as
                        ' short dates; everything else uses ToString.
                        Select Case CompanyFieldDescriptor.ACTFieldType
                            Case Database.FieldDataType.Currency
                                If Not CompanyFieldDescriptor.GetValue(Company) Is Nothing Then
                                    ' The separator is added only once Txt is non-empty. With
                                    ' values "A" then Nothing, the first pass gives "A" and the
                                    ' second appends ", " plus an empty string, giving "A, ".
                                    Txt += IIf(Txt.Length = 0, "", ", ") + Convert.ToDecimal(CompanyFieldDescriptor.GetValue(Company)).ToString("C", System.Globalization.CultureInfo.CurrentCulture)
                                Else
                                    Txt += IIf(Txt.Length = 0, "", ", ") + String.Empty
                                End If
                            Case Database.FieldDataType.Date
                                If Not CompanyFieldDescriptor.GetValue(Company) Is Nothing Then
                                    Txt += IIf(Txt.Length = 0, "", ", ") + Date.Parse(CompanyFieldDescriptor.GetValue(Company)).ToShortDateString
                                Else
                                    Txt += IIf(Txt.Length = 0, "", ", ") + String.Empty
                                End If
                            Case Else
                                If Not CompanyFieldDescriptor.GetValue(Company) Is Nothing Then
                                    Txt += IIf(Txt.Length = 0, "", ", ") + CompanyFieldDescriptor.GetValue(Company).ToString
                                Else
                                    Txt += IIf(Txt.Length = 0, "", ", ") + String.Empty
                                End If
                        End Select
                    Next
                    Me.Text = Txt
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CompanyTextBox:RefreshUI")
        End Try
    End Sub
    ''' <summary>
    ''' Held in one field so that AddHandler and RemoveHandler use the same delegate instance.
    ''' RefreshUI takes no parameters, so a fresh AddressOf in the Disposed handler would not match
    ''' the one that was added.
    ''' </summary>
    Private RefreshListDetailsEventHandler As System.EventHandler = AddressOf Me.RefreshUI

#End Region

    ''' <summary>
    ''' Fixed look for the layout: single border, 200 by 20 pixels, read-only. The Paint hook fills
    ''' the text once the control is first drawn.
    ''' </summary>
    Public Sub New()

        Me.Font = New System.Drawing.Font("Arial", 10.0!)

        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Size = New System.Drawing.Size(200, 20)
        Me.ReadOnly = True
        AddHandler Me.Paint, AddressOf Me.me_paint
    End Sub

    Private Sub me_paint(sender As Object, e As PaintEventArgs)
        ' Unhooking first makes this a one-time initial load; later updates come only from the
        ' subscribed events.
        RemoveHandler Me.Paint, AddressOf Me.me_paint
        Try
            Me.RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "me_paint:RefreshUI")
        End Try

    End Sub

    ''' <summary>
    ''' Removes every handler the FieldName setter could have added, whichever view was active, plus
    ''' the layout-loaded handler.
    ''' </summary>
    Public Sub Me_Disposed() Handles MyBase.Disposed
        RemoveHandler Me.HostApplication.CurrentContactChanged, Me.RefreshListDetailsEventHandler
        RemoveHandler Me.HostApplication.CurrentCompanyChanged, Me.RefreshListDetailsEventHandler
        RemoveHandler Me.HostApplication.CurrentGroupChanged, Me.RefreshListDetailsEventHandler
        RemoveHandler Me.HostApplication.CurrentOpportunityChanged, Me.RefreshListDetailsEventHandler
        RemoveHandler Me.HostApplication.ApplicationState.LayoutLoaded, AddressOf Me.ACTAppState_LayoutLoaded
    End Sub

    ''' <summary>
    ''' The control is its own host. Setting Nothing or the control itself is accepted, and any
    ''' other control throws.
    ''' </summary>
    Public Property HostControl() As System.Windows.Forms.Control Implements IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            If value IsNot Nothing Then
                If Me IsNot value Then
                    Throw New Exception("Not implemented at this time.")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared name under which the control is listed for the layout toolbox.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I- Textbox Company"
        End Get
    End Property

#Region " Load Preferences "

    Friend Overloads Function LoadPreferences() As Boolean
        Try
            ' Opens the field picker on the companies table with the current FieldName passed in.
            ' Returning from inside Using still disposes the dialog.
            Using CompanyFieldSelector As wzdSelectField = New wzdSelectField(Me.HostApplication, Me.HostFramework, ACTData.ACTTableName.Companies, Database.FieldDataType.Text, True, Me.FieldName)
            If CompanyFieldSelector.ShowDialog(Me.HostApplication) = DialogResult.OK Then
                ' Goes through the FieldName setter, so the descriptor is re-resolved and a name
                ' the lookup cannot resolve is replaced by "Company".
                Me.FieldName = CompanyFieldSelector.GetFieldName
            Else
                Return False
            End If
            End Using
            If Me.DesignMode Then
                Me.Text = Me.FieldName
            End If
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")
        End Try
        ' Reached only after an exception, so a failure reports False just like a cancel.
        Return False
    End Function


    Private Sub me_TextChanged(sender As Object, e As System.EventArgs) Handles Me.TextChanged
        Try
            ' In the designer, any text change is overwritten with the field name, so the box
            ' always shows which field it is bound to rather than data.
            If Me.DesignMode Then
                Me.Text = Me.FieldName
            End If
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region " Save Preferences "

    Friend Sub SavePreferences()
        Try

        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:SavePreferences")
        End Try
    End Sub
#End Region


End Class
