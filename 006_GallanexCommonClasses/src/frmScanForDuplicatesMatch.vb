' Shows a list of duplicate sub-entity records in a grid, together with the reason they were
' matched. The constructor stores the objects it is given, puts the reason on a label, then calls
' AddGrid and DataBind in that order. AddGrid creates the grid control once and loads its saved
' layout. DataBind builds a DataTable from the duplicates and makes it the grid's data source.
' Each step logs its errors instead of raising them, so the form still opens with whatever was
' built.
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Windows.Forms.Form
Imports Act.Shared

Public Class frmScanForDuplicatesMatch

#Region "Member Variables"

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private EntityListDuplicates As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private PreferencesEntity As Preferences_View
    Private LayoutFileName As String
    ''' <summary>
    ''' The constructor replaces this default instance with the rules passed in.
    ''' </summary>
    Private dsColorsRule As New Gallanex.Common.GridEx.Rules
    ''' <summary>
    ''' When True, LoadLayout gives every DateTime column the "g" format.
    ''' </summary>
    Private ShowDateAndTime As Boolean = False

#End Region


#Region " Grid "

    Private usrGridExGeneric As usrGridExGeneric
#End Region

#Region "Properties"

    ''' <summary>
    ''' Used as the table name when loading the layout, so EntityManager must already be set.
    ''' </summary>
    Private Function HostTableName() As String
        Return EntityManager.ManagedEntity.Name
    End Function

#End Region

#Region " Constructor "

    Sub New(ByVal HostApplication As Act.UI.ActApplication, _
            ByVal HostFramework As Act.Framework.ActFramework, _
            ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
            ByVal EntityListDuplicates As CustomEntityList(Of CustomSubEntityGallanex), _
            ByVal PreferencesEntity As Preferences_View, _
            ByVal LayoutFileName As String, _
            ByVal dsColorsRule As Gallanex.Common.GridEx.Rules, _
            ByVal strReasonForDup As String, _
            ByVal lShowDateAndTime As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = EntityManager
        Me.EntityListDuplicates = EntityListDuplicates
        Me.PreferencesEntity = PreferencesEntity
        Me.LayoutFileName = LayoutFileName
        Me.dsColorsRule = dsColorsRule
        lblReason.Text = strReasonForDup
        Me.ShowDateAndTime = lShowDateAndTime

        'Always show the use a waitcursor
        Cursor.Current = Cursors.WaitCursor

        'Call AddGrid 
        AddGrid()

        'DataBind
        DataBind()


    End Sub

#End Region


#Region " Grid Functions "

    Private Sub DataBind()

        Try

            Dim dtEntityList As New DataTable

            ' Column setup has its own handler, so a failure here is logged and rows are still
            ' added against whatever columns exist.
            Try
                'Convert to an Entity class
                Dim EntityDescriptor As CustomEntityDescriptor = Nothing

                EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)

                'Add the columns
                CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(HostFramework, dtEntityList, EntityManager)

            Catch ex As Exception
                LogError.Write(ex, "ConvertEntityToDataTable.1")
            End Try

            'Add the rows
            Try
                For Each CustomEntity As CustomSubEntityGallanex In EntityListDuplicates
                    Dim dr As DataRow = dtEntityList.NewRow

                    ' Column names are the entity name, a space and the field's display name, so
                    ' entity "Orders" with field "Amount" maps to column "Orders Amount". A field
                    ' with no matching column fails inside the inner Try and is skipped.
                    For Each fdl As Act.Framework.ComponentModel.DBFieldDescriptor In EntityManager.GetFieldDescriptors
                        Try
                            dr(dtEntityList.Columns.Item(EntityManager.ManagedEntity.Name & " " & fdl.DisplayName)) = fdl.GetValue(CustomEntity)
                        Catch ex As Exception

                        End Try
                    Next
                    ' Each duplicate adds one row, even when none of its fields matched a column.
                    dtEntityList.Rows.Add(dr)
                Next
            Catch ex As Exception
                LogError.Write(ex, "ConvertEntityToDataTable.2")
            End Try

            usrGridExGeneric.GridEX.DataSource = dtEntityList

        Catch ex As Exception

            'Log any errors
            LogError.Write(ex, "frmMatchDuplicates:DataBind")

        End Try

    End Sub

    Private Sub AddGrid()

        Try
            ' Guards against creating a second grid if this is called again.
            If usrGridExGeneric Is Nothing Then
                'Create a new User Control
                Me.usrGridExGeneric = New usrGridExGeneric(HostApplication, HostFramework)

                ' On mobile computers the panel gets a light background and 10 pixels of padding
                ' on the left and right around the grid.
                If Gallanex.Common.Utilities.Computer.isMobile() Then
                    pnlEntityList.BackColor = Color.WhiteSmoke
                    pnlEntityList.Padding = New Padding(10, 0, 10, 0)
                End If

                pnlEntityList.Controls.Add(Me.usrGridExGeneric)

                'Style the control
                usrGridExGeneric.Dock = DockStyle.Fill
                usrGridExGeneric.Visible = True
                usrGridExGeneric.BringToFront()

                'Get layout and display record stats
                LoadLayout()

                'Don't allow group boxes
                usrGridExGeneric.GridEX.GroupByBoxVisible = False

            End If
        Catch ex As Exception
            LogError.Write(ex, "frmMatchDuplicates:New:usrGridExGeneric")
        End Try

    End Sub

    Private Sub LoadLayout()

        Try
            ' Loads the saved layout into the grid, with the color rules built from dsColorsRule
            ' and this entity's table name.
            GridEx.GridExFunctions.GridExLoadLayouts(LayoutFileName, "", Me.usrGridExGeneric.GridEX, Me.HostFramework, Gallanex.Common.Views.usrViewGeneric.GetDataMembersColorRule(dsColorsRule), Me.HostTableName, Me.EntityManager, False, False)

            If (ShowDateAndTime = True) Then
                For Each column As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    ' Only columns typed as DateTime are changed; "g" is the .NET short date plus
                    ' short time pattern, which omits seconds.
                    If column.DataTypeCode = TypeCode.DateTime Then
                        column.FormatString = "g"
                    End If
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmMatchDuplicates:LoadLayout")
        End Try

    End Sub

#End Region
   
End Class
