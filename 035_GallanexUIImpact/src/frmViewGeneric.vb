' Shows one list of entity records in a form by hosting a single generic view control sized to
' fill it. The constructor copies the host application, framework, preferences and mode from the
' ImpactForACT object, sets the title and icon, then builds the view for the given entity name.
' The public methods hand work to that view, so they assume the constructor has created it. Of
' these, only Lookup checks that the view exists first.
Option Explicit On

Imports System.Windows
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.ActFramework
Imports Act.Framework.ActEntity
Imports Act.Objects
Imports System.Data.SqlClient
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.GridEx.Vars
Imports Gallanex.Common.Utilities.EntitiesMetaData
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Act.Framework.ActFramework.CustomEntityUI

Public Class frmViewGeneric

#Region "Declare"

    Private ImpactForACT As Impact.ImpactforACT
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    Private ApplicationMode As ApplicationMode

    Private _ViewURN As String = String.Empty
    Private _EntityName As String = String.Empty
    Private _EntityBitMap As Bitmap = Nothing
    Private _EntityIcon As Icon = Nothing

    ''' <summary>
    ''' Stays SystemColors.Info unless a caller sets EntityColor; nothing else in this form reads
    ''' it.
    ''' </summary>
    Private _EntityColor As Color = SystemColors.Info

    Private _oldname As String = String.Empty

    ''' <summary>
    ''' Stays Nothing if AddUsrViewSubEntity finds no matching custom entity, because no view is
    ''' created in that case.
    ''' </summary>
    Private usrViewGeneric As Common.Views.usrViewGeneric

#End Region

    Public ReadOnly Property CurrentViewGeneric() As Common.Views.usrViewGeneric
        Get
            Return usrViewGeneric
        End Get
    End Property

    Public Property ViewURN() As String
        Get
            Return _ViewURN
        End Get
        Set(ByVal value As String)
            _ViewURN = value
        End Set
    End Property

    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    Public Property EntityColor() As Color
        Get
            Return _EntityColor
        End Get
        Set(ByVal value As Color)
            _EntityColor = value
        End Set
    End Property

    Public Sub New(ByVal ImpactForACT As Impact.ImpactforACT, ByVal sViewURN As String, ByVal sEntityName As String, ByVal EntityBitMap As Bitmap)
        ' This call is required by the designer.
        InitializeComponent()
        ' User painting, with all painting in WM_PAINT and double buffering, lets the form redraw
        ' without flicker when the docked view resizes.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        ' Add any initialization after the InitializeComponent() call.
        HostApplication = ImpactForACT.HostApplication
        HostFramework = ImpactForACT.HostFramework
        ' Me is needed here because the parameter has the same name as the field and hides it.
        Me.ImpactForACT = ImpactForACT
        Preferences = ImpactForACT.Preferences
        ApplicationMode = ImpactForACT.ApplicationMode
        ViewURN = sViewURN
        EntityName = sEntityName
        Me.Text = sEntityName
        ' With no bitmap, EntityIcon and EntityBitMap stay Nothing and the form keeps its designer
        ' icon.
        If Not EntityBitMap Is Nothing Then
            EntityIcon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(EntityBitMap)
            Me.EntityBitMap = EntityBitMap
            Me.Icon = EntityIcon
        End If
        ' Must come last, because the view's constructor is given the host, framework, preferences
        ' and entity name set above.
        AddUsrViewSubEntity()
    End Sub

    Private Sub usrCustomViewControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#Region "Sub Function"

    Public Sub LoadPreferences()
        usrViewGeneric.LoadPreferences()
    End Sub

    ''' <summary>
    ''' Disposes only the hosted view, not this form, and expects the view to exist.
    ''' </summary>
    Public Sub DisposeView()
        usrViewGeneric.Dispose()

    End Sub

    Private Sub AddUsrViewSubEntity()
        Try

            ' Matching on the upper-cased name makes it case-insensitive: "Notes" and "NOTES" both
            ' reach the first case.
            Select Case EntityName.ToUpper
                Case "NOTES"
                    usrViewGeneric = New Common.Views.usrViewGeneric(HostApplication, HostFramework, ImpactForACT, EntityViewMode.moList, EntityTabMode.EnableTabs, ComponentStyle.Default, ACTTableName.ntNotes, "Note", Preferences, True, String.Empty, String.Empty, String.Empty, Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.Impact)
                    Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                Case "HISTORIES"
                    usrViewGeneric = New Common.Views.usrViewGeneric(HostApplication, HostFramework, ImpactForACT, EntityViewMode.moList, EntityTabMode.EnableTabs, ComponentStyle.Default, ACTTableName.ntHistory, "History", Preferences, True, String.Empty, String.Empty, String.Empty, Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.Impact)
                    Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                ' Both "Relationships" (in any case) and "CONTACT_CONTACT" open the
                ' contact-to-contact list on CONTACT_1.
                Case "Relationships".ToUpper, "CONTACT_CONTACT"
                    usrViewGeneric = New Common.Views.usrViewGeneric(HostApplication, HostFramework, ImpactForACT, EntityViewMode.moList, EntityTabMode.EnableTabs, ComponentStyle.Default, ACTTableName.CONTACT_1, "CONTACT_1", Preferences, True, String.Empty, String.Empty, String.Empty, Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.Impact)
                    Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                Case Else
                    'Is a Custom
                    Dim CEDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
                    ' If the framework has no descriptor or manager for the name, no view is added
                    ' and no error is raised, so the form opens empty.
                    If CEDescriptor IsNot Nothing Then
                        Dim manager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(CEDescriptor)
                        If manager IsNot Nothing Then
                            ' Unlike the built-in cases, which always pass True, this flag is True
                            ' only when the application runs in Normal mode.
                            usrViewGeneric = New Common.Views.usrViewGeneric(HostApplication, HostFramework, ImpactForACT, EntityViewMode.moList, EntityTabMode.EnableTabs, ComponentStyle.Default, ACTTableName.Custom, EntityName, Preferences, IIf(Me.ApplicationMode = GallanexEnumorators.ApplicationMode.Normal, True, False), String.Empty, String.Empty, String.Empty, Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.Impact)
                            Controls.Add(usrViewGeneric)
                            usrViewGeneric.Dock = DockStyle.Fill
                        End If
                    End If
            End Select


        Catch ex As Exception
            ' The error is logged and passed on, so the constructor fails rather than leaving a
            ' form with no view.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
            Throw
        End Try
    End Sub

    Public Sub RefreshFirstTime()
        ' Like RefreshList and LoadPreferences, this expects the view to exist and does not check
        ' for Nothing first.
        usrViewGeneric.RefreshFirstTime()
    End Sub

    Public Sub RefreshList()
        ' Refreshes the view's list, always passing True to the view's RefreshList.
        usrViewGeneric.RefreshList(True)
    End Sub

    ''' <summary>
    ''' Opens the view's filter panel with FieldName set to val, and does nothing if no view was
    ''' created.
    ''' </summary>
    Friend Sub Lookup(FieldName As String, val As String)
        If Not usrViewGeneric Is Nothing Then
            usrViewGeneric.FilterPanelOpenAndSet(FieldName, val)
        End If
    End Sub

#End Region


End Class
