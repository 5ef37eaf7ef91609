' Shows one usrViewGeneric control that fills the form, set up for the entity name given to the
' constructor. The constructor stores the host objects, sets the title and icon, and then builds
' the control in AddUsrViewSubEntity. Notes, histories and relationships map to fixed tables. Any
' other name is looked up as a custom sub-entity. LoadPreferences, RefreshList and DisposeView
' pass their work on to that control, so they rely on it having been created.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Toolkit.Common
Imports Gallanex.Common.Views


Public Class frmViewGeneric
#Region "Private Variables"
    ''' <summary>
    ''' Host objects kept from the constructor and handed on to the usrViewGeneric constructor.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Read only in the custom-entity case, where it decides the Boolean flag passed to the
    ''' control.
    ''' </summary>
    Private ApplicationMode As GallanexEnumorators.ApplicationMode
    Private _ViewURN As String = String.Empty
    Private _EntityName As String = String.Empty
    Private _EntityBitMap As Drawing.Bitmap = Nothing
    Private _EntityIcon As System.Drawing.Icon = Nothing
    Private _oldname As String = String.Empty

#End Region
#Region "Public Properties"
    ''' <summary>
    ''' Gives callers the hosted control; it is Nothing if no branch in AddUsrViewSubEntity created
    ''' one.
    ''' </summary>
    Public ReadOnly Property CurrentViewGeneric() As usrViewGeneric
        Get
            Return Me.usrViewGeneric
        End Get
    End Property
    Public Property ViewURN() As String
        Get
            Return (_ViewURN)
        End Get
        Set(ByVal Value As String)
            _ViewURN = Value
        End Set
    End Property
    Public Property EntityName() As String
        Get
            Return (_EntityName)
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            _EntityBitMap = Value
        End Set
    End Property
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            _EntityIcon = Value
        End Set
    End Property

#End Region
#Region "Controls"
    ''' <summary>
    ''' Created and docked by AddUsrViewSubEntity; each public method below calls it directly.
    ''' </summary>
    Dim usrViewGeneric As usrViewGeneric


#End Region
#Region "New"
    ''' <summary>
    ''' The order matters: EntityName must be set before AddUsrViewSubEntity, because its Select
    ''' Case reads that property.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal sViewURN As String, ByVal sEntityName As String, ByVal EntityBitMap As System.Drawing.Bitmap)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' User painting with double buffering draws the form off-screen in a single WM_PAINT pass,
        ' which cuts flicker; UpdateStyles applies the new styles at once.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()
        ' Add any initialization after the InitializeComponent() call.

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        Me.ApplicationMode = ApplicationMode
        Me.ViewURN = sViewURN
        Me.EntityName = sEntityName
        Me.Text = sEntityName
        ' The icon changes only when a bitmap is supplied; otherwise the form keeps the icon set
        ' by InitializeComponent.
        If Not EntityBitMap Is Nothing Then
            EntityIcon = Images.ConvertBitmaptoIcon(EntityBitMap)
            Me.EntityBitMap = EntityBitMap
            Me.Icon = Me.EntityIcon
        End If

        Me.AddUsrViewSubEntity()

    End Sub

    Private Sub usrCustomViewControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' Has the hosted control reload its saved preferences.
    ''' </summary>
    Public Sub LoadPreferences()
        Me.usrViewGeneric.LoadPreferences()
    End Sub

    ''' <summary>
    ''' Disposes only the hosted control; the form itself stays alive.
    ''' </summary>
    Public Sub DisposeView()
        Me.usrViewGeneric.Dispose()
    End Sub

    Private Sub AddUsrViewSubEntity()
        Try
            Dim CustomEntityDescriptor As Object
            Dim SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

            ' The name is upper-cased, so matching ignores case, e.g. "Notes" and "notes" both
            ' reach the "NOTES" branch.
            Select Case EntityName.ToUpper
           
                Case "NOTES"
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.SubEntity, GallanexEnumorators.EntityTabMode.Standard, _
                                    GallanexEnumorators.HostApplicationType.Act, ACTTableName.tNote, "Note", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(Me.usrViewGeneric)
                    Me.usrViewGeneric.Dock = DockStyle.Fill

                ' Same setup as the notes branch, but bound to the history table.
                Case "HISTORIES"
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.SubEntity, GallanexEnumorators.EntityTabMode.Standard, _
                                    GallanexEnumorators.HostApplicationType.Act, ACTTableName.tHistory, "History", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(Me.usrViewGeneric)
                    Me.usrViewGeneric.Dock = DockStyle.Fill


                ' "Relationships".ToUpper gives "RELATIONSHIPS", so both "relationships" and
                ' "contact_contact" open the contact table under the name "CONTACT_1".
                Case "Relationships".ToUpper, "CONTACT_CONTACT"
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.SubEntity, GallanexEnumorators.EntityTabMode.Standard, _
                                    GallanexEnumorators.HostApplicationType.Act, ACTTableName.tContact, "CONTACT_1", ImpactforACT.Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.Controls.Add(Me.usrViewGeneric)
                    Me.usrViewGeneric.Dock = DockStyle.Fill

                Case Else
                    ' A name with no custom entity descriptor, or with no sub-entity manager,
                    ' falls through both Ifs, and usrViewGeneric stays Nothing.
                    CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
                    If Not CustomEntityDescriptor Is Nothing Then 'Entity of CustomEntityDescriptor exist
                        SubEntityManager = CType(HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescriptor), CustomSubEntityManager(Of CustomSubEntityGallanex))
                        If Not SubEntityManager Is Nothing Then 'Entity of SubEntityManager exist
                            ' The flag is True only in Framework mode, while the fixed branches
                            ' above always pass True.
                            Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.SubEntity, GallanexEnumorators.EntityTabMode.Standard, _
                                                GallanexEnumorators.HostApplicationType.Act, ACTTableName.tCustom, EntityName, ImpactforACT.Preferences, IIf(Me.ApplicationMode = GallanexEnumorators.ApplicationMode.Framework, True, False), String.Empty, String.Empty, String.Empty)
                            Me.Controls.Add(Me.usrViewGeneric)
                            Me.usrViewGeneric.Dock = DockStyle.Fill
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' The error is logged and then rethrown with Throw, which keeps the original stack, so
            ' the constructor fails and the caller gets the exception.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Passes forceRefresh straight to the hosted control, which decides how to reload its list.
    ''' </summary>
    Public Sub RefreshList(ByVal forceRefresh As Boolean)

        Me.usrViewGeneric.RefreshList(forceRefresh)
    End Sub

#End Region
End Class
