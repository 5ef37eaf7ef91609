' Keeps per-tab indicator settings in a DataTable, one row per tab keyed by TabName, and saves
' that table as XML in the current database folder, picking one of four files from the detail view
' name. TabsTable defines the schema, LoadTabPreferenceFile fills it from the chosen file, the Get
' and Set methods read or change the row found by a case-insensitive TabName match, and
' SaveTabPreferenceFile writes it back. The five-argument SetIndicatorStatus and
' GetIndicatorStatus also add a default row for an unknown tab and save at once.
' GetIndicatorImageKey turns a row's IndicatorStyle and a count into a key, and GetTabImageList
' puts the images for those keys into the ImageList it builds.
Imports System.Data
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraBars.ToolbarForm
Imports System.Xml
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Utilities

''' <summary>
''' All members are Shared and keep no state of their own; each call works only on the DataTable
''' passed in, so the caller owns the table and decides when it is saved.
''' </summary>
Public Class TabIndicators

    ''' <summary>
    ''' Sets Status on the first row whose TabName matches tabName ignoring case and returns True
    ''' without saving. When no row matches, it appends a new row with default indicator settings,
    ''' writes the whole table to the view's XML file and returns a result based on the new row's
    ''' Status. Any exception, such as a null tabName or a table without these columns, is logged
    ''' and the function returns False, the Boolean default.
    ''' </summary>
    Public Shared Function SetIndicatorStatus(ByRef dtTabsTable As DataTable _
                                            , tabName As String _
                                            , DisplayName As String _
                                            , CurrentViewName As String _
                                            , Preferences As Preferences_Impact _
                                            , status As Boolean) As Boolean
        Dim row As DataRow
        Dim cRow As DataRow

        Try

            For Each row In dtTabsTable.Rows

                ' ToString turns a DBNull TabName into an empty string, so a row without a name is
                ' compared as empty rather than throwing.
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    row.Item("Status") = status
                    Return True
                End If

            Next

            ' NewRow gives a row with this table's columns that is not part of Rows until the Add
            ' below, so every field is filled first; TabOrder and TabVisible are not set here.
            cRow = dtTabsTable.NewRow
            cRow.Item("TabName") = tabName
            cRow.Item("DisplayName") = DisplayName
            cRow.Item("Status") = status
            cRow.Item("IndicatorColor") = ""
            ' New rows start with the GreenCircle style, which GetIndicatorImageKey maps to the
            ' green or the OFF indicator key.
            cRow.Item("IndicatorStyle") = "GreenCircle"
            cRow.Item("IndicatorTotals") = False

            cRow.Item("IndicatorImage") = DBNull.Value


            cRow.Item("Column") = String.Empty
            cRow.Item("Comparison") = String.Empty
            cRow.Item("QryFilenames") = String.Empty
            cRow.Item("Type") = String.Empty
            cRow.Item("Value1") = String.Empty
            cRow.Item("Value2") = String.Empty

            ' Only opportunityTab and activitiesTab get a non-empty Options value, TRUE, here;
            ' every other name, including names not listed, gets an empty string.
            Select Case tabName
                Case "tabPgPersonal"
                    cRow.Item("Options") = String.Empty
                Case "webContextTab"
                    cRow.Item("Options") = String.Empty
                Case "opportunityTab"
                    cRow.Item("Options") = "TRUE"
                Case "activitiesTab"
                    cRow.Item("Options") = "TRUE"
                Case "historyTab"
                    cRow.Item("Options") = String.Empty
                Case "notesTab"
                    cRow.Item("Options") = String.Empty
                Case "libraryTab"
                    cRow.Item("Options") = String.Empty
                Case "contactAssociationTab"
                    cRow.Item("Options") = String.Empty
                Case "secondaryTab"
                    cRow.Item("Options") = String.Empty
                Case "groupsTab"
                    cRow.Item("Options") = String.Empty
                Case Else
                    cRow.Item("Options") = String.Empty
            End Select

            ' The row joins the table before the save below, so the written file includes it.
            dtTabsTable.Rows.Add(cRow)

            ' The file depends on the view name; for any other view name nothing is written, and
            ' the new row exists only in memory until SaveTabPreferenceFile is called with a known
            ' view.
            Select Case CurrentViewName
                Case "Act.UI.IContactDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettings.xml")
                Case "Act.UI.ICompanyDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsCompany.xml")
                Case "Act.UI.IGroupDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsGroups.xml")
                Case "Act.UI.IOpportunityDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsOpportunity.xml")
            End Select

            ' A newly added row gives the status that was just stored.
            If cRow.Item("Status") = "TRUE" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Errors from this method are logged under the label CheckTabStatus.
            LogError.Write(ex, "CheckTabStatus")
        End Try

    End Function
    ''' <summary>
    ''' Stores img as the IndicatorStyle of the matching row, which GetIndicatorImageKey reads
    ''' later; returns True when a row was changed and False when none matches. The table is not
    ''' saved here.
    ''' </summary>
    Public Shared Function SetIndicatorImageKey(dtTabsTable As DataTable _
                                            , tabName As String _
                                            , img As String) As Boolean

        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    row.Item("IndicatorStyle") = img
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            LogError.Write(ex, "SetIndicatorImageKey")
        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Sets the IndicatorTotals flag on the first matching row and returns True, or False when no
    ''' row matches or an error is logged; nothing is written to disk.
    ''' </summary>
    Public Shared Function SetIndicatorTotals(dtTabsTable As DataTable _
                                            , tabName As String _
                                            , val As Boolean) As Boolean


        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    row.Item("IndicatorTotals") = val
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            LogError.Write(ex, "SetIndicatorTotals")
        End Try

    End Function
    ''' <summary>
    ''' Replaces the Options text of the matching row, for example ONLYOPEN; for opportunityTab, and
    ''' returns whether a row was found; on error it logs and returns False.
    ''' </summary>
    Public Shared Function SetIndicatorTotalsOptions(dtTabsTable As DataTable _
                                                       , tabName As String _
                                                       , val As String) As Boolean


        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    row.Item("Options") = val
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            LogError.Write(ex, "SetIndicatorTotalsOptions")
        End Try

    End Function
    ''' <summary>
    ''' Changes only the in-memory DisplayName of the matching row; the add-row methods leave it
    ''' alone once the row exists. Errors are logged under the label CheckTabOptions.
    ''' </summary>
    Public Shared Function SetTabDisplayName(dtTabsTable As DataTable _
                                           , tabName As String _
                                           , displayName As String) As Boolean


        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    row.Item("DisplayName") = displayName
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            LogError.Write(ex, "CheckTabOptions")
        End Try

    End Function
    ''' <summary>
    ''' Returns the stored Status of the first row matching tabName ignoring case. For an unknown
    ''' tab it adds a default row with the indicator off, saves the table to the view's file and
    ''' returns False, so the first query for a new tab also registers it. Errors, including a
    ''' failed save after the row was added, are logged and give False.
    ''' </summary>
    Public Shared Function GetIndicatorStatus(ByRef dtTabsTable As DataTable _
                                            , tabName As String _
                                            , DisplayName As String _
                                            , CurrentViewName As String _
                                            , Preferences As Preferences_Impact) As Boolean
        Dim row As DataRow
        Dim cRow As DataRow

        Try

            For Each row In dtTabsTable.Rows

                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    ' The Object value is converted to Boolean on return; a DBNull Status cannot
                    ' be converted, so that case ends in the logged error path and returns False.
                    Return row.Item("Status")
                End If

            Next

            cRow = dtTabsTable.NewRow

            cRow.Item("TabName") = tabName

            ' Cuts off a trailing bracketed part such as a count: for "Notes (12)" IndexOf gives 6
            ' and Substring(0, 5) keeps "Notes", dropping the space before the bracket too. A name
            ' starting with "(" gives a length of -1, which throws, is logged, and leaves no row
            ' added.
            If DisplayName.Contains("(") Then
                DisplayName = DisplayName.Substring(0, DisplayName.IndexOf("(") - 1)
            End If

            cRow.Item("DisplayName") = DisplayName
            ' A newly seen tab starts with its indicator status off.
            cRow.Item("Status") = "FALSE"
            cRow.Item("IndicatorColor") = ""
            cRow.Item("IndicatorStyle") = "GreenCircle"
            cRow.Item("IndicatorTotals") = False

            cRow.Item("Column") = String.Empty
            cRow.Item("Comparison") = String.Empty
            cRow.Item("QryFilenames") = String.Empty
            cRow.Item("Type") = String.Empty
            cRow.Item("Value1") = String.Empty
            cRow.Item("Value2") = String.Empty

            ' Default Options differ from SetIndicatorStatus: opportunityTab starts with ONLYOPEN;
            ' and activitiesTab with ONLYUNCLEARED;, while every other name gets an empty string.
            Select Case tabName
                Case "tabPgPersonal"
                    cRow.Item("Options") = String.Empty
                Case "webContextTab"
                    cRow.Item("Options") = String.Empty
                Case "opportunityTab"
                    cRow.Item("Options") = "ONLYOPEN;"
                Case "activitiesTab"
                    cRow.Item("Options") = "ONLYUNCLEARED;"
                Case "historyTab"
                    cRow.Item("Options") = String.Empty
                Case "notesTab"
                    cRow.Item("Options") = String.Empty
                Case "libraryTab"
                    cRow.Item("Options") = String.Empty
                Case "contactAssociationTab"
                    cRow.Item("Options") = String.Empty
                Case "secondaryTab"
                    cRow.Item("Options") = String.Empty
                Case "groupsTab"
                    cRow.Item("Options") = String.Empty
                Case Else
                    cRow.Item("Options") = String.Empty
            End Select


            dtTabsTable.Rows.Add(cRow)

            ' Saved at once to the view's XML file, so the next LoadTabPreferenceFile already has
            ' this tab; an unknown view name skips the write.
            Select Case CurrentViewName
                Case "Act.UI.IContactDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettings.xml")
                Case "Act.UI.ICompanyDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsCompany.xml")
                Case "Act.UI.IGroupDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsGroups.xml")
                Case "Act.UI.IOpportunityDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsOpportunity.xml")
            End Select

            ' Status was just stored as off, so this returns False.
            If cRow.Item("Status") = "TRUE" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            LogError.Write(ex, "CheckTabStatus")
        End Try

    End Function
    ''' <summary>
    ''' Maps a tab's IndicatorStyle and a count to a key in the ImageList built by GetTabImageList:
    ''' any count above zero picks the lit image, zero or below the OFF image. Returns an empty
    ''' string when no row matches or after a logged error.
    ''' </summary>
    Public Shared Function GetIndicatorImageKey(dtTabsTable As DataTable _
                                            , tabName As String _
                                            , count As Integer) As String

        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then

                    ' Built-in styles share a few circle images: CheckBox and BlueX both give
                    ' Indicator - Blue and PlusSign gives Indicator - Green. For example,
                    ' RedCircle with count 3 gives Indicator - Red and with count 0 gives
                    ' Indicator - OFF.
                    Select Case row.Item("IndicatorStyle").ToString
                        Case "GreenCircle"
                            If count > 0 Then
                                Return "Indicator - Green"
                            Else
                                Return "Indicator - OFF"
                            End If
                        Case "YellowCircle"
                            If count > 0 Then
                                Return "Indicator - Yellow"
                            Else
                                Return "Indicator - OFF"
                            End If
                        Case "RedCircle"
                            If count > 0 Then
                                Return "Indicator - Red"
                            Else
                                Return "Indicator - OFF"
                            End If
                        Case "CheckBox"
                            If count > 0 Then
                                Return "Indicator - Blue"
                            Else
                                Return "Indicator - OFF"
                            End If
                        Case "BlueX"
                            If count > 0 Then
                                Return "Indicator - Blue"
                            Else
                                Return "Indicator - OFF"
                            End If
                        Case "PlusSign"
                            If count > 0 Then
                                Return "Indicator - Green"
                            Else
                                Return "Indicator - OFF"
                            End If
                        ' Other uses per-tab keys that GetTabImageList makes from the row's own
                        ' IndicatorImage bytes; for a tab named notesTab with count 2 the key is
                        ' notesTab_otherON.
                        Case "Other"
                            If count > 0 Then
                                Return row.Item("TabName") + "_otherON"
                            Else
                                Return row.Item("TabName") + "_otherOFF"
                            End If

                        ' Any other style is used as an image key loaded from the image folder: a
                        ' style Flag returns Flag when count is positive and Flag_OFF otherwise,
                        ' so the folder needs Flag.jpg and Flag_OFF.jpg for both states to have an
                        ' image.
                        Case Else
                            If count > 0 Then
                                Return row.Item("IndicatorStyle")
                            Else
                                Return row.Item("IndicatorStyle") + "_OFF"
                            End If
                    End Select

                End If
            Next

            Return String.Empty

        Catch ex As Exception
            LogError.Write(ex, "GetIndicatorImageKey")
        End Try

        Return String.Empty

    End Function
    ''' <summary>
    ''' Returns the IndicatorTotals flag of the matching row, or False when none matches; a DBNull
    ''' value or any other error is logged and gives False.
    ''' </summary>
    Public Shared Function GetIndicatorTotals(dtTabsTable As DataTable _
                                           , tabName As String) As Boolean


        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    Return row.Item("IndicatorTotals")
                End If
            Next

            Return False

        Catch ex As Exception
            LogError.Write(ex, "GetIndicatorTotals")
        End Try

    End Function
    ''' <summary>
    ''' Returns the IndicatorTotals flag of the first matching row, or False when no row matches or
    ''' an error is logged.
    ''' </summary>
    Public Shared Function GetIndicatorTotalsOptions(dtTabsTable As DataTable _
                                           , tabName As String) As Boolean


        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    Return row.Item("IndicatorTotals")
                End If
            Next

            Return False

        Catch ex As Exception
            LogError.Write(ex, "GetIndicatorTotalsOptions")
        End Try

    End Function
    ''' <summary>
    ''' Returns the DisplayName of the matching row, or an empty string when no row matches. After a
    ''' logged exception it returns Nothing, because the Catch path falls through without a Return.
    ''' </summary>
    Public Shared Function GetTabDisplayName(dtTabsTable As DataTable _
                                           , tabName As String) As String


        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    Return row.Item("DisplayName")
                End If
            Next

            Return String.Empty

        Catch ex As Exception
            LogError.Write(ex, "CheckTabOptions")
        End Try

    End Function

    ''' <summary>
    ''' Returns the tab's custom colour parsed by Utilities.Colors.ColorFromString. It returns a
    ''' default Color when the tab is missing, when its text is empty or when the text is exactly
    ''' 255,255,255, so that value counts as no colour. The Catch path also ends with a default
    ''' Color.
    ''' </summary>
    Public Shared Function GetTabColor(dtTabsTable As DataTable _
                                       , tabName As String) As Color

        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then

                    If row.Item("IndicatorColor").ToString = "" Or row.Item("IndicatorColor").ToString = "255,255,255" Then
                        Return New Color
                    Else
                        Return Utilities.Colors.ColorFromString(row.Item("IndicatorColor").ToString)
                    End If

                End If
            Next

            Return New Color

        Catch ex As Exception
            LogError.Write(ex, "GetTabColor")
        End Try
    End Function
    ''' <summary>
    ''' Returns the QryFilenames text of the matching row, or an empty string when no row matches;
    ''' after a logged exception it returns Nothing.
    ''' </summary>
    Public Shared Function GetTabQryFileName(dtTabsTable As DataTable _
                                             , tabName As String) As String

        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then

                    Return row.Item("QryFilenames")

                End If
            Next

            Return String.Empty

        Catch ex As Exception
            LogError.Write(ex, "GetTabQryFileName")
        End Try

    End Function
    ''' <summary>
    ''' Lookup-only overload: returns the Status of the first matching row or False, and unlike the
    ''' five-argument overload it never adds a row or writes a file.
    ''' </summary>
    Public Shared Function GetIndicatorStatus(ByRef dtTabsTable As DataTable _
                                            , tabName As String _
                                            , val As Boolean) As Boolean


        Try

            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("TabName").ToString.ToUpper = tabName.ToUpper Then
                    Return row.Item("Status")
                End If
            Next

            Return False

        Catch ex As Exception
            LogError.Write(ex, "SetIndicatorTotalsOptions")
        End Try

    End Function
    ''' <summary>
    ''' Writes the whole table to one of four XML files in Preferences.CurrentDatabaseFolder, chosen
    ''' by the view name. It returns True even when the view name matches none of them and nothing
    ''' is written; an I/O or serialisation error is logged and gives False.
    ''' </summary>
    Public Shared Function SaveTabPreferenceFile(ByRef dtTabsTable As DataTable _
                                             , CurrentViewName As String _
                                             , Preferences As Preferences_Impact) As Boolean


        Try
            ' DataTable.WriteXml with only a path writes the rows without a schema, so reading the
            ' file back depends on the columns that TabsTable creates.
            Select Case CurrentViewName
                Case "Act.UI.IContactDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettings.xml")
                Case "Act.UI.ICompanyDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsCompany.xml")
                Case "Act.UI.IGroupDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsGroups.xml")
                Case "Act.UI.IOpportunityDetailView"
                    dtTabsTable.WriteXml(Preferences.CurrentDatabaseFolder & "\TabSettingsOpportunity.xml")
            End Select

            Return True

        Catch ex As Exception
            LogError.Write(ex, "SaveTabPreferenceFile")
        End Try

    End Function
    ''' <summary>
    ''' Convenience overload that passes Nothing for the extra table argument.
    ''' </summary>
    Public Shared Function LoadTabPreferenceFile(ByVal CurrentViewName As String, ByVal Preferences As Preferences_Impact) As DataTable
        Return LoadTabPreferenceFile(CurrentViewName, Preferences, Nothing)
    End Function
    ''' <summary>
    ''' Builds an empty table with the TabsTable schema, then fills it from the view's XML file when
    ''' that file exists. A missing file or an unknown view name therefore gives an empty table that
    ''' still has every column. If reading fails, the error is logged and a new DataTable with no
    ''' columns is returned instead.
    ''' </summary>
    Public Shared Function LoadTabPreferenceFile(ByVal CurrentViewName As String, ByVal Preferences As Preferences_Impact, viewtable As DataTable) As DataTable
        Try

            Dim fileName As String = String.Empty
            Dim table As DataTable

            Select Case CurrentViewName
                Case "Act.UI.IContactDetailView"
                    fileName = Preferences.CurrentDatabaseFolder & "\TabSettings.xml"
                Case "Act.UI.ICompanyDetailView"
                    fileName = Preferences.CurrentDatabaseFolder & "\TabSettingsCompany.xml"
                Case "Act.UI.IGroupDetailView"
                    fileName = Preferences.CurrentDatabaseFolder & "\TabSettingsGroups.xml"
                Case "Act.UI.IOpportunityDetailView"
                    fileName = Preferences.CurrentDatabaseFolder & "\TabSettingsOpportunity.xml"
            End Select


            ' The schema must exist before ReadXml: the saved files carry none, a DataTable cannot
            ' infer one, and the typed columns bring Status back as Boolean and TabOrder as Int32.
            table = TabsTable()

            ' When the view name is not one of the four, no path is built and nothing is read.
            If System.IO.File.Exists(fileName) Then
                table.ReadXml(fileName)
            End If


            Return table

        Catch ex As Exception
            LogError.Write(ex, "LoadTabPreferenceFile")
        End Try

        Return New DataTable

    End Function
    ''' <summary>
    ''' Creates the schema every table here relies on: sixteen columns, mostly strings, with Status,
    ''' TabVisible and IndicatorTotals as Boolean, TabOrder as Int32 and IndicatorImage as a byte
    ''' array holding a custom picture. WriteXml names each row element after the table name tabs,
    ''' and saved rows are matched to this table by that name when read back.
    ''' </summary>
    Public Shared Function TabsTable() As DataTable
        Dim mytable As New DataTable("tabs")
        mytable.Columns.Add("TabName", Type.GetType("System.String"))
        mytable.Columns.Add("DisplayName", Type.GetType("System.String"))
        mytable.Columns.Add("Status", Type.GetType("System.Boolean"))
        mytable.Columns.Add("Options", Type.GetType("System.String"))
        mytable.Columns.Add("IndicatorColor", Type.GetType("System.String"))
        mytable.Columns.Add("TabOrder", Type.GetType("System.Int32"))
        mytable.Columns.Add("TabVisible", Type.GetType("System.Boolean"))
        mytable.Columns.Add("IndicatorStyle", Type.GetType("System.String"))
        mytable.Columns.Add("IndicatorTotals", Type.GetType("System.Boolean"))
        mytable.Columns.Add("IndicatorImage", Type.GetType("System.Byte[]"))

        mytable.Columns.Add("Column", Type.GetType("System.String"))
        mytable.Columns.Add("Comparison", Type.GetType("System.String"))
        mytable.Columns.Add("QryFilenames", Type.GetType("System.String"))
        mytable.Columns.Add("Type", Type.GetType("System.String"))
        mytable.Columns.Add("Value1", Type.GetType("System.String"))
        mytable.Columns.Add("Value2", Type.GetType("System.String"))


        ' TabName is the primary key, so adding a second row with the same name raises a
        ' ConstraintException; the add-row methods scan for an existing match first, which avoids
        ' that.
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = mytable.Columns("TabName")
        mytable.PrimaryKey = PrimaryKeyColumns

        Return mytable
    End Function

    ''' <summary>
    ''' Builds the ImageList whose keys GetIndicatorImageKey returns: fixed indicator circles and
    ''' entity icons from embedded resources, per-tab ON and OFF images for rows using the Other
    ''' style, and every .jpg file in imgPath keyed by its file name. The ImageList shows each image
    ''' at size by size pixels. Unlike the other methods, failures outside the per-image Try blocks
    ''' are rethrown to the caller.
    ''' </summary>
    Public Shared Function GetTabImageList(size As Integer, dtTabsTable As DataTable, imgPath As String) As ImageList
        Try

            Dim imageList As New ImageList

            imageList.ImageSize = New System.Drawing.Size(size, size)

            ' (none) is a blank bitmap of the list size, so there is a key that stands for no
            ' image.
            imageList.Images.Add("(none)", New Bitmap(size, size))
            imageList.Images.Add("List View", Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Custom_32x32.png"))
            ' The indicator circles use the transparent-loading helper, while the entity icons
            ' below use the plain one.
            imageList.Images.Add("Indicator - OFF", Utilities.Images.GetEmbeddedBitmapTransparent("tb_12_Circle_OFF.png"))
            imageList.Images.Add("Indicator - Yellow", Utilities.Images.GetEmbeddedBitmapTransparent("tb_12_Circle_Yellow.png"))
            imageList.Images.Add("Indicator - Yellow Inverted", Utilities.Images.GetEmbeddedBitmapTransparent("tb_12_Circle_YellowInvert.png"))
            imageList.Images.Add("Indicator - Red", Utilities.Images.GetEmbeddedBitmapTransparent("tb_12_Circle_Red.png"))
            imageList.Images.Add("Indicator - Green", Utilities.Images.GetEmbeddedBitmapTransparent("tb_12_Circle_Green.png"))
            imageList.Images.Add("Indicator - Green Inverted", Utilities.Images.GetEmbeddedBitmapTransparent("tb_12_Circle_GreenInvert.png"))
            imageList.Images.Add("Indicator - Blue", Utilities.Images.GetEmbeddedBitmapTransparent("tb_12_Circle_Blue.png"))


            imageList.Images.Add("Calendar", Utilities.Images.GetEmbeddedBitmap("tb12_calendar_32x32.png"))
            imageList.Images.Add("Company", Utilities.Images.GetEmbeddedBitmap("tb12_company_32x32.png"))
            imageList.Images.Add("Customer", Utilities.Images.GetEmbeddedBitmap("tb12_customer_32x32.png"))
            imageList.Images.Add("Dashboard", Utilities.Images.GetEmbeddedBitmap("tb12_Dashboard_32x32.png"))
            imageList.Images.Add("Group", Utilities.Images.GetEmbeddedBitmap("tb12_Group_32x32.png"))
            imageList.Images.Add("History", Utilities.Images.GetEmbeddedBitmap("tb12_History_32x32.png"))
            imageList.Images.Add("Note", Utilities.Images.GetEmbeddedBitmap("tb12_Note_32x32.png"))
            imageList.Images.Add("Opportunity", Utilities.Images.GetEmbeddedBitmap("tb12_Opportunity_32x32.png"))
            imageList.Images.Add("Report", Utilities.Images.GetEmbeddedBitmap("tb12_Report_32x32.png"))
            imageList.Images.Add("Task", Utilities.Images.GetEmbeddedBitmap("tb12_Task_32x32.png"))


            ' Other rows carry their own picture in IndicatorImage; this style test ignores case.
            For Each row As DataRow In dtTabsTable.Rows
                If row.Item("IndicatorStyle").ToString.ToUpper = "Other".ToUpper Then
                    Try
                        ' The bytes are decoded twice, so the ON image and the tinted OFF copy are
                        ' separate Image objects. A row whose IndicatorImage is DBNull or is not a
                        ' valid image throws here and the empty Catch skips it, so any key not yet
                        ' added for that tab is missing.
                        Dim memstr As New System.IO.MemoryStream(DirectCast(row.Item("IndicatorImage"), Byte()))
                        imageList.Images.Add(row.Item("TabName") + "_otherON", Image.FromStream(memstr))

                        Dim bmp = DirectCast(Image.FromStream(New System.IO.MemoryStream(DirectCast(row.Item("IndicatorImage"), Byte()))), Bitmap)
                        ' Tint is given white and 0.3 to make the OFF variant of the custom
                        ' picture.
                        bmp = Gallanex.Common.Utilities.Images.Tint(bmp, Color.White, 0.3)
                        imageList.Images.Add(row.Item("TabName") + "_otherOFF", bmp)
                    Catch ex As Exception
                    End Try
                End If
            Next

            ' A missing imgPath directory makes GetFiles throw; the outer Catch rethrows that to
            ' the caller.
            Dim ti_dir As New System.IO.DirectoryInfo(imgPath)
            Dim ti_files() As System.IO.FileInfo = ti_dir.GetFiles("*.jpg")
            Dim fs As System.IO.FileInfo

            For Each fs In ti_files
                Try
                    Using str As New System.IO.FileStream(fs.FullName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                        Using img As Image = Image.FromStream(str)
                            ' Image.FromStream needs its stream open for the image's lifetime, so
                            ' the image is copied into a new Bitmap before both Using blocks
                            ' dispose the stream and the decoded image, which leaves the file
                            ' unlocked. The key drops .jpg or .JPG, so Flag_OFF.jpg becomes
                            ' Flag_OFF; other casings such as .Jpg stay in the key.
                            imageList.Images.Add(fs.Name.Replace(".jpg", "").Replace(".JPG", ""), New Bitmap(img))
                        End Using
                    End Using
                Catch ex As Exception

                End Try
            Next

            Return imageList

        Catch ex As Exception

            ' Rethrows, so the caller gets the failure itself rather than a logged error and a
            ' default result as in the other methods.
            Throw ex

        End Try

    End Function

  
End Class
