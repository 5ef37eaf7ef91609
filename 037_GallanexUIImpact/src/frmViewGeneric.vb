' Shows one Act sub-entity list (notes, histories, contact relationships or a custom sub-entity)
' in a window whose title and icon come from the entity. The constructor stores the host
' application, framework and mode, sets the title and icon, then calls AddUsrViewSubEntity, which
' picks the table and label from the upper-cased entity name, builds a usrViewGeneric and docks it
' to fill the form. LoadPreferences, RefreshList and DisposeView pass straight through to whatever
' control usrViewGeneric then holds.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Shared
Imports Act.Framework
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Constants
Imports Gallanex.Common.Utilities.ShowFormsControl
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities.GallanexEnumorators

Public Class frmViewGeneric

#Region "MDI Parace User and Host Information"
    ''' <summary>
    ''' Host objects kept from the constructor; AddUsrViewSubEntity passes them into the
    ''' usrViewGeneric it builds.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' For custom sub-entities this decides the ninth usrViewGeneric argument, which is True only
    ''' in Review mode.
    ''' </summary>
    Private ApplicationMode As ApplicationMode
#End Region
#Region "Parameters and Properties to Configure the Generic User Control"
    Private _ViewURN As String = String.Empty
    Private _EntityName As String = String.Empty
    Private _EntityBitMap As Bitmap = Nothing
    Private _EntityIcon As Icon = Nothing
#End Region

   
#Region " Properties "

    Private _oldname As String = String.Empty

    ''' <summary>
    ''' Gives callers direct access to the hosted list control.
    ''' </summary>
    Public ReadOnly Property CurrentViewGeneric() As usrViewGeneric
        Get
            CurrentViewGeneric = usrViewGeneric
        End Get
    End Property


    Public Property ViewURN() As String
        Get
            Return _ViewURN
        End Get
        Set(ByVal Value As String)
            _ViewURN = Value
        End Set
    End Property

    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As Icon)
            _EntityIcon = Value
        End Set
    End Property
#End Region

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                    ByVal HostFramework As Act.Framework.ActFramework, _
                    ByVal ApplicationMode As ApplicationMode, _
                    ByVal sViewURN As String,
                    ByVal sEntityName As String, _
                    ByVal EntityBitMap As Bitmap)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Double buffering with all painting done in WM_PAINT cuts flicker when the docked list
        ' redraws; UpdateStyles applies the new styles.
        Me.SetStyle(ControlStyles.DoubleBuffer Or _
                   ControlStyles.UserPaint Or _
                   ControlStyles.AllPaintingInWmPaint, _
                   True)

        Me.UpdateStyles()

        ' Host fields are assigned through Me because the parameters share their names and would
        ' otherwise shadow them.
        With Me
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.ApplicationMode = ApplicationMode
            .ViewURN = sViewURN
            .EntityName = sEntityName
            .Text = sEntityName

            ' With no bitmap, EntityIcon and EntityBitMap stay Nothing and the form keeps its
            ' default icon.
            If Not EntityBitMap Is Nothing Then
                .EntityIcon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(EntityBitMap)
                .EntityBitMap = EntityBitMap
                .Icon = .EntityIcon
            End If
            ' Runs last because it reads EntityName, HostFramework and ApplicationMode, which must
            ' already be set.
            .AddUsrViewSubEntity
        End With

    End Sub

    Sub usrCustomViewControl_Load(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles MyBase.Load
    End Sub

    Public Sub LoadPreferences()
        usrViewGeneric.LoadPreferences()
    End Sub

    ''' <summary>
    ''' Disposes only the hosted control, not this form.
    ''' </summary>
    Public Sub DisposeView()
        usrViewGeneric.Dispose()
    End Sub

    ''' <summary>
    ''' Matches the entity name case-insensitively; for example "Histories" becomes "HISTORIES" and
    ''' gets a view on tHistory labelled "History". Each built-in case exits straight after docking,
    ''' so only one control is added.
    ''' </summary>
    Private Sub AddUsrViewSubEntity()
        Try
            Dim tEntity As Object

            Dim oCustomEntityMng As Act.Framework.CustomEntities.CustomSubEntityManager(Of Common.Classes.CustomSubEntityGallanex)

            'Setup Generic Sub-Entity User Control for sub entities in ViewSubEntityControl
            Select Case EntityName.ToUpper
                Case "NOTES"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.MultiDimensionalFramework, EntityTabMode.SingleTab, HostApplicationType.Impact, ACTTableName.tNote, "Note", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                    Exit Sub
                Case "HISTORIES"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.MultiDimensionalFramework, EntityTabMode.SingleTab, HostApplicationType.Impact, ACTTableName.tHistory, "History", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                    Exit Sub

                ' "Relationships".ToUpper is "RELATIONSHIPS", so "Relationships" or
                ' "contact_contact" in any case both map to tCon_x_Con labelled "CONTACT_1".
                Case "Relationships".ToUpper, "CONTACT_CONTACT"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.MultiDimensionalFramework, EntityTabMode.SingleTab, HostApplicationType.Impact, ACTTableName.tCon_x_Con, "CONTACT_1", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                    Exit Sub

                Case Else
                    ' Any other name is looked up as a custom sub-entity descriptor; if none is
                    ' found the method returns without adding a view.
                    tEntity = Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)

                    If Not tEntity Is Nothing Then
                        oCustomEntityMng = HostFramework.CustomEntities.GetSubEntityManager(Of Common.Classes.CustomSubEntityGallanex)(tEntity)
                    Else
                        Exit Sub
                    End If

                    If Not oCustomEntityMng Is Nothing Then
                        ' The entity name itself is the label, and the ninth argument is True only
                        ' when ApplicationMode is Review, unlike the built-in cases, which always
                        ' pass True.
                        usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode.MultiDimensionalFramework, EntityTabMode.SingleTab, HostApplicationType.Impact, ACTTableName.tCustomSubEntity, EntityName, ImpactforACT.Preferences, IIf(ApplicationMode = ApplicationMode.Review, True, False), String.Empty, String.Empty, String.Empty)
                        Me.Controls.Add(usrViewGeneric)
                        usrViewGeneric.Dock = DockStyle.Fill
                    End If
            End Select
        Catch ex As Exception
            ' Errors are logged and passed on, so the constructor fails rather than leaving a
            ' form with no view.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
            Throw
        End Try
    End Sub

#Region "Private Methods"
    ''' <summary>
    ''' Passes forceRefresh unchanged to the hosted control's own RefreshList.
    ''' </summary>
    Public Sub RefreshList(ByVal forceRefresh As Boolean)
        usrViewGeneric.RefreshList(forceRefresh)
    End Sub
#End Region
End Class
